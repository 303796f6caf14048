Partial Public Class ADForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents field stays Nothing until InitializeComponent runs, so no code in this
    ''' constructor should touch a control before that call.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' This field initializer runs before the constructor body, so it holds the executable's folder
    ''' from the moment the form is built, whatever the current directory later becomes.
    ''' </summary>
    Dim StartupPath As String = Application.StartupPath

    ''' <summary>
    ''' With no Handles clause, this runs only where it is attached with AddHandler. The End
    ''' statement stops the process at once, so FormClosing and FormClosed are not raised and no
    ''' pending Finally blocks run.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

End Class
