Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control field in this class is Nothing until it is assigned, so no member that touches
    ''' a control may run before InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        'The code below this line is required or the GUI will break when used in Visual Studio

        InitializeComponent()
    End Sub

End Class
