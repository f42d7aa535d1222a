' Turns an array of 16-bit codes from a WMI property into one comma-separated string. Each element
' becomes its decimal text. When the class path is Win32_SystemSlot or Win32_PortConnector and the
' property is ConnectorType, known codes are replaced by a connector description from one of two
' inline tables. Any other element keeps its digits. The two tables agree up to code 87 and then
' differ, so the class path changes the text for codes 88 and above. Elements are joined in array
' order.
Imports System.Management
Imports System.Math
Imports Microsoft.VisualBasic
Partial Module Module_Main

    ''' <summary>
    ''' Arr holds the raw property values, SS the property name, and MPath the WMI class name. Both
    ''' names must match the literals below exactly before any code is translated. The result is ""
    ''' when Arr is Nothing or empty. Otherwise it has one entry per element, with ", " between
    ''' entries.
    ''' </summary>
    Public Function ArrayToStringU16(ByVal Arr As UInt16(), ByVal SS As String, ByVal MPath As String) As String
        ' Loop variable. It holds each element in turn and is not used after the loop.
        Dim buff As UInt16
        ' Accumulates the joined result. It stays "" until the first element is appended. The
        ' separator test at the end of the loop relies on that.
        Dim str As String = ""
        ' Reset on every iteration by the ToString below, so text from a previous element never
        ' carries over.
        Dim str_buff As String = ""
        ' Guards against a property that came back as Nothing. An empty array passes this test,
        ' but the loop then does nothing, so both cases return "".
        If Arr Is Nothing = False Then
            ' For Each walks the array from index 0 upward, so the output keeps the same order as
            ' the input.
            For Each buff In Arr
                ' The Select blocks below compare this decimal text, not the number. For example,
                ' the value 53 becomes "53" and matches Case "53". The text has digits only, with
                ' no sign or separators.
                str_buff = buff.ToString
                ' Only the two class names tested here get translated. For any other MPath, every
                ' element falls straight through to the join as plain digits.
                If MPath = "Win32_SystemSlot" Then

                    ' Translation applies only to ConnectorType. Any other property of
                    ' Win32_SystemSlot is joined as plain numbers, even though the class matched.
                    If SS = "ConnectorType" Then
                        ' Each Case compares the whole string exactly. A code with no Case, such
                        ' as 1 or anything above 124, leaves str_buff as its digits.
                        Select Case str_buff
                            ' This Case has no body, so 0 is kept as "0". Listing it has the same
                            ' effect as leaving it out.
                            Case "0"
                            ' Codes 2 to 5 describe gender and shielding rather than a connector
                            ' family. They still map one-to-one to text like the other codes.
                            Case "2" : str_buff = "Male"
                            Case "3" : str_buff = "Female"
                            Case "4" : str_buff = "Shielded"
                            Case "5" : str_buff = "Unshielded"
                            Case "6" : str_buff = "SCSI (A) High-Density (50 pins)"
                            Case "7" : str_buff = "SCSI (A) Low-Density (50 pins)"
                            Case "8" : str_buff = "SCSI (P) High-Density (68 pins)"
                            Case "9" : str_buff = "SCSI SCA-I (80 pins)"
                            Case "10" : str_buff = "SCSI SCA-II (80 pins)"
                            Case "11" : str_buff = "SCSI Fibre Channel (DB-9, Copper)"
                            Case "12" : str_buff = "SCSI Fibre Channel (Fibre)"
                            Case "13" : str_buff = "SCSI Fibre Channel SCA-II (40 pins)"
                            Case "14" : str_buff = "SCSI Fibre Channel SCA-II (20 pins)"
                            Case "15" : str_buff = "SCSI Fibre Channel BNC"
                            Case "16" : str_buff = "ATA 3-1/2 Inch (40 pins)"
                            Case "17" : str_buff = "ATA 2-1/2 Inch (44 pins)"
                            Case "18" : str_buff = "ATA-2"
                            Case "19" : str_buff = "ATA-3"
                            Case "20" : str_buff = "ATA/66"
                            Case "21" : str_buff = "DB-9"
                            Case "22" : str_buff = "DB-15"
                            Case "23" : str_buff = "DB-25"
                            Case "24" : str_buff = "DB-36"
                            Case "25" : str_buff = "RS-232C"
                            Case "26" : str_buff = "RS-422"
                            Case "27" : str_buff = "RS-423"
                            Case "28" : str_buff = "RS-485"
                            Case "29" : str_buff = "RS-449"
                            Case "30" : str_buff = "V.35"
                            Case "31" : str_buff = "X.21"
                            Case "32" : str_buff = "IEEE-488"
                            Case "33" : str_buff = "AUI"
                            Case "34" : str_buff = "UTP Category 3"
                            Case "35" : str_buff = "UTP Category 4"
                            Case "36" : str_buff = "UTP Category 5"
                            Case "37" : str_buff = "BNC"
                            Case "38" : str_buff = "RJ11"
                            Case "39" : str_buff = "RJ45"
                            Case "40" : str_buff = "Fiber MIC"
                            Case "41" : str_buff = "Apple AUI"
                            Case "42" : str_buff = "Apple GeoPort"
                            Case "43" : str_buff = "PCI"
                            Case "44" : str_buff = "ISA"
                            Case "45" : str_buff = "EISA"
                            Case "46" : str_buff = "VESA"
                            Case "47" : str_buff = "PCMCIA"
                            Case "48" : str_buff = "PCMCIA Type I"
                            Case "49" : str_buff = "PCMCIA Type II"
                            Case "50" : str_buff = "PCMCIA Type III"
                            Case "51" : str_buff = "ZV Port"
                            Case "52" : str_buff = "CardBus"
                            Case "53" : str_buff = "USB"
                            Case "54" : str_buff = "IEEE 1394"
                            Case "55" : str_buff = "HIPPI"
                            Case "56" : str_buff = "HSSDC (6 pins)"
                            Case "57" : str_buff = "GBIC"
                            Case "58" : str_buff = "DIN"
                            Case "59" : str_buff = "Mini-DIN"
                            Case "60" : str_buff = "Micro-DIN"
                            Case "61" : str_buff = "PS/2"
                            Case "62" : str_buff = "Infrared"
                            Case "63" : str_buff = "HP-HIL"
                            Case "64" : str_buff = "Access.bus"
                            Case "65" : str_buff = "NuBus"
                            Case "66" : str_buff = "Centronics"
                            Case "67" : str_buff = "Mini-Centronics"
                            Case "68" : str_buff = "Mini-Centronics Type-14"
                            Case "69" : str_buff = "Mini-Centronics Type-20"
                            Case "70" : str_buff = "Mini-Centronics Type-26"
                            Case "71" : str_buff = "Bus Mouse"
                            Case "72" : str_buff = "ADB"
                            Case "73" : str_buff = "AGP"
                            Case "74" : str_buff = "VME Bus"
                            Case "75" : str_buff = "VME64"
                            Case "76" : str_buff = "Proprietary"
                            Case "77" : str_buff = "Proprietary Processor Card Slot"
                            Case "78" : str_buff = "Proprietary Memory Card Slot"
                            Case "79" : str_buff = "Proprietary I/O Riser Slot"
                            Case "80" : str_buff = "PCI-66MHZ"
                            Case "81" : str_buff = "AGP2X"
                            Case "82" : str_buff = "AGP4X"
                            Case "83" : str_buff = "PC-98"
                            Case "84" : str_buff = "PC-98-Hireso"
                            Case "85" : str_buff = "PC-H98"
                            Case "86" : str_buff = "PC-98Note"
                            Case "87" : str_buff = "PC-98Full"
                            ' In this table, code 88 gives "PCI-X". The Win32_PortConnector table
                            ' maps 88 to "SSA SCSI" instead.
                            Case "88" : str_buff = "PCI-X"
                            Case "89" : str_buff = "SSA SCSI"
                            ' From code 88 on, this table's entries sit one code higher than the
                            ' matching entries in the port table. For example, 90 gives "Circular"
                            ' here but "On Board IDE Connector" under Win32_PortConnector.
                            Case "90" : str_buff = "Circular"
                            ' The text here has a hyphen ("On-Board"), and the port table spells
                            ' it "On Board". Code that compares the output against fixed strings
                            ' must use the right spelling for each class.
                            Case "91" : str_buff = "On-Board IDE Connector"
                            Case "92" : str_buff = "On-Board Floppy Connector"
                            Case "93" : str_buff = "9 Pin Dual Inline"
                            Case "94" : str_buff = "25 Pin Dual Inline"
                            Case "95" : str_buff = "50 Pin Dual Inline"
                            Case "96" : str_buff = "68 Pin Dual Inline"
                            Case "97" : str_buff = "On-Board Sound Connector"
                            Case "98" : str_buff = "Mini-Jack"
                            ' Codes 88 and 99 both give "PCI-X" in this table. The text alone
                            ' cannot tell which of the two codes was stored.
                            Case "99" : str_buff = "PCI-X"
                            Case "100" : str_buff = "Sbus IEEE 1396-1993 32 Bit"
                            Case "101" : str_buff = "Sbus IEEE 1396-1993 64 Bit"
                            Case "102" : str_buff = "MCA"
                            Case "103" : str_buff = "GIO"
                            Case "104" : str_buff = "XIO"
                            Case "105" : str_buff = "HIO"
                            Case "106" : str_buff = "NGIO"
                            Case "107" : str_buff = "PMC"
                            Case "108" : str_buff = "MTRJ"
                            Case "109" : str_buff = "VF-45"
                            Case "110" : str_buff = "Future I/O"
                            Case "111" : str_buff = "SC"
                            Case "112" : str_buff = "SG"
                            Case "113" : str_buff = "Electrical"
                            Case "114" : str_buff = "Optical"
                            Case "115" : str_buff = "Ribbon"
                            Case "116" : str_buff = "GLM"
                            Case "117" : str_buff = "1x9"
                            Case "118" : str_buff = "Mini SG"
                            Case "119" : str_buff = "LC"
                            Case "120" : str_buff = "HSSC"
                            Case "121" : str_buff = "VHDCI Shielded (68 pins)"
                            Case "122" : str_buff = "InfiniBand"
                            Case "123" : str_buff = "AGP8X"
                            ' This is the highest code in the slot table. Codes 125 and above come
                            ' out as digits.
                            Case "124" : str_buff = "PCI-E"
                        End Select
                    End If

                ElseIf MPath = "Win32_PortConnector" Then
                    ' Same nesting as the slot branch: only ConnectorType is translated, and other
                    ' properties of this class are joined as numbers.
                    If SS = "ConnectorType" Then
                        ' This table has no Case "0", but 0 still comes out as "0" because
                        ' unmatched text is left alone. Codes 0 and 1 give the same output under
                        ' both class names.
                        Select Case str_buff
                            ' Codes 2 through 87 carry the same descriptions as the slot table.
                            ' For those codes the class name does not change the result.
                            Case "2" : str_buff = "Male"
                            Case "3" : str_buff = "Female"
                            Case "4" : str_buff = "Shielded"
                            Case "5" : str_buff = "Unshielded"
                            Case "6" : str_buff = "SCSI (A) High-Density (50 pins)"
                            Case "7" : str_buff = "SCSI (A) Low-Density (50 pins)"
                            Case "8" : str_buff = "SCSI (P) High-Density (68 pins)"
                            Case "9" : str_buff = "SCSI SCA-I (80 pins)"
                            Case "10" : str_buff = "SCSI SCA-II (80 pins)"
                            Case "11" : str_buff = "SCSI Fibre Channel (DB-9, Copper)"
                            Case "12" : str_buff = "SCSI Fibre Channel (Fibre)"
                            Case "13" : str_buff = "SCSI Fibre Channel SCA-II (40 pins)"
                            Case "14" : str_buff = "SCSI Fibre Channel SCA-II (20 pins)"
                            Case "15" : str_buff = "SCSI Fibre Channel BNC"
                            Case "16" : str_buff = "ATA 3-1/2 Inch (40 pins)"
                            Case "17" : str_buff = "ATA 2-1/2 Inch (44 pins)"
                            Case "18" : str_buff = "ATA-2"
                            Case "19" : str_buff = "ATA-3"
                            Case "20" : str_buff = "ATA/66"
                            Case "21" : str_buff = "DB-9"
                            Case "22" : str_buff = "DB-15"
                            Case "23" : str_buff = "DB-25"
                            Case "24" : str_buff = "DB-36"
                            Case "25" : str_buff = "RS-232C"
                            Case "26" : str_buff = "RS-422"
                            Case "27" : str_buff = "RS-423"
                            Case "28" : str_buff = "RS-485"
                            Case "29" : str_buff = "RS-449"
                            Case "30" : str_buff = "V.35"
                            Case "31" : str_buff = "X.21"
                            Case "32" : str_buff = "IEEE-488"
                            Case "33" : str_buff = "AUI"
                            Case "34" : str_buff = "UTP Category 3"
                            Case "35" : str_buff = "UTP Category 4"
                            Case "36" : str_buff = "UTP Category 5"
                            Case "37" : str_buff = "BNC"
                            Case "38" : str_buff = "RJ11"
                            Case "39" : str_buff = "RJ45"
                            Case "40" : str_buff = "Fiber MIC"
                            Case "41" : str_buff = "Apple AUI"
                            Case "42" : str_buff = "Apple GeoPort"
                            Case "43" : str_buff = "PCI"
                            Case "44" : str_buff = "ISA"
                            Case "45" : str_buff = "EISA"
                            Case "46" : str_buff = "VESA"
                            Case "47" : str_buff = "PCMCIA"
                            Case "48" : str_buff = "PCMCIA Type I"
                            Case "49" : str_buff = "PCMCIA Type II"
                            Case "50" : str_buff = "PCMCIA Type III"
                            Case "51" : str_buff = "ZV Port"
                            Case "52" : str_buff = "CardBus"
                            Case "53" : str_buff = "USB"
                            Case "54" : str_buff = "IEEE 1394"
                            Case "55" : str_buff = "HIPPI"
                            Case "56" : str_buff = "HSSDC (6 pins)"
                            Case "57" : str_buff = "GBIC"
                            Case "58" : str_buff = "DIN"
                            Case "59" : str_buff = "Mini-DIN"
                            Case "60" : str_buff = "Micro-DIN"
                            Case "61" : str_buff = "PS/2"
                            Case "62" : str_buff = "Infrared"
                            Case "63" : str_buff = "HP-HIL"
                            Case "64" : str_buff = "Access.bus"
                            Case "65" : str_buff = "NuBus"
                            Case "66" : str_buff = "Centronics"
                            Case "67" : str_buff = "Mini-Centronics"
                            Case "68" : str_buff = "Mini-Centronics Type-14"
                            Case "69" : str_buff = "Mini-Centronics Type-20"
                            Case "70" : str_buff = "Mini-Centronics Type-26"
                            Case "71" : str_buff = "Bus Mouse"
                            Case "72" : str_buff = "ADB"
                            Case "73" : str_buff = "AGP"
                            Case "74" : str_buff = "VME Bus"
                            Case "75" : str_buff = "VME64"
                            Case "76" : str_buff = "Proprietary"
                            Case "77" : str_buff = "Proprietary Processor Card Slot"
                            Case "78" : str_buff = "Proprietary Memory Card Slot"
                            Case "79" : str_buff = "Proprietary I/O Riser Slot"
                            Case "80" : str_buff = "PCI-66MHZ"
                            Case "81" : str_buff = "AGP2X"
                            Case "82" : str_buff = "AGP4X"
                            Case "83" : str_buff = "PC-98"
                            Case "84" : str_buff = "PC-98-Hireso"
                            Case "85" : str_buff = "PC-H98"
                            Case "86" : str_buff = "PC-98Note"
                            Case "87" : str_buff = "PC-98Full"
                            ' Here 88 is "SSA SCSI", while the slot table maps 89 to the same
                            ' text. This one-code offset holds through the rest of the entries.
                            ' PCI-X appears only once in this table, at 98.
                            Case "88" : str_buff = "SSA SCSI"
                            Case "89" : str_buff = "Circular"
                            ' "On Board" is written without a hyphen here, and likewise at 237 and
                            ' 242. The slot table spells the same descriptions with a hyphen.
                            Case "90" : str_buff = "On Board IDE Connector"
                            Case "91" : str_buff = "On Board Floppy Connector"
                            Case "92" : str_buff = "9 Pin Dual Inline"
                            Case "93" : str_buff = "25 Pin Dual Inline"
                            Case "94" : str_buff = "50 Pin Dual Inline"
                            Case "95" : str_buff = "68 Pin Dual Inline"
                            Case "96" : str_buff = "On Board Sound Connector"
                            Case "97" : str_buff = "Mini-Jack"
                            Case "98" : str_buff = "PCI-X"
                            Case "99" : str_buff = "Sbus IEEE 1396-1993 32 Bit"
                            Case "100" : str_buff = "Sbus IEEE 1396-1993 64 Bit"
                            Case "101" : str_buff = "MCA"
                            Case "102" : str_buff = "GIO"
                            Case "103" : str_buff = "XIO"
                            Case "104" : str_buff = "HIO"
                            Case "105" : str_buff = "NGIO"
                            Case "106" : str_buff = "PMC"
                            Case "107" : str_buff = "MTRJ"
                            Case "108" : str_buff = "VF-45"
                            Case "109" : str_buff = "Future I/O"
                            Case "110" : str_buff = "SC"
                            Case "111" : str_buff = "SG"
                            Case "112" : str_buff = "Electrical"
                            Case "113" : str_buff = "Optical"
                            Case "114" : str_buff = "Ribbon"
                            Case "115" : str_buff = "GLM"
                            Case "116" : str_buff = "1x9"
                            Case "117" : str_buff = "Mini SG"
                            Case "118" : str_buff = "LC"
                            Case "119" : str_buff = "HSSC"
                            Case "120" : str_buff = "VHDCI Shielded (68 pins)"
                            ' This is the highest code in the port table. Codes 122 to 124, which
                            ' the slot table names (AGP8X and PCI-E among them), come out as plain
                            ' digits under this class.
                            Case "121" : str_buff = "InfiniBand"
                        End Select
                    End If
                End If
                ' The separator goes in only when str already holds text. Every str_buff is
                ' non-empty (digits or a description), so the first element gets no leading comma
                ' and each later one gets exactly one. For example, {53, 39} under
                ' Win32_PortConnector/ConnectorType gives "USB, RJ45", and under any other class
                ' gives "53, 39". IIf evaluates both branches, which is harmless here because both
                ' are string literals.
                str = str + IIf(str <> "", ", ", "") + str_buff
            Next
        End If
        ' Returns the accumulated text. It is "" when Arr was Nothing or had no elements, so
        ' callers cannot tell those two cases apart from the result.
        Return str
    End Function

End Module
