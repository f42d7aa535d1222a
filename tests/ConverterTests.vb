Imports System.Reflection
Imports KeeperConf

''' <summary>The code converters of the scan writers (Module_Main.DSelect.vb): a code they do not know
''' and a property of another class are left as they came.</summary>
Public Class ConverterTests

    <Fact>
    Public Sub ConvertersKeepUnknownCodesAndOtherClasses()
        For Each c As String() In {({"Win32_ComputerSystem", "DomainRole", "1"}), ({"Win32_Processor", "Architecture", "9"}),
                                   ({"Win32_SystemSlot", "MaxDataWidth", "3"}), ({"Win32_PortConnector", "PortType", "16"})}
            Dim convert As MethodInfo = GetType(Module_Main).GetMethod("Convert_" & c(0), BindingFlags.NonPublic Or BindingFlags.Static)
            For Each args As Object() In {({c(0), c(1), "999"}), ({"Win32_Keyboard", c(1), c(2)})}
                Dim code As String = CStr(args(2))
                convert.Invoke(Nothing, args)
                Assert.Equal(code, args(2))
            Next
        Next
    End Sub

End Class
