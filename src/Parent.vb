''' <summary>
''' Предок форм для dpi на 96dpi.
''' </summary>
Public Class Parent
    Inherits Form

#Region " Main "
    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#End Region
    
End Class
