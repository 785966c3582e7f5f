''' <summary>
''' Help > About: the program's title, version, copyright, company and description, as
''' My.Application.Info gives them from the assembly.
''' </summary>
Public Class AboutBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblInfo As New System.Windows.Forms.Label
    Friend WithEvents cmdOK As New System.Windows.Forms.Button

    ''' <summary>
    ''' Controls are placed with fixed pixel bounds rather than layout. The label spans 12 to 372
    ''' across, and the button ends at 372, 163, so both fit inside the 384 by 175 client area set
    ''' below.
    ''' </summary>
    Public Sub New()
        With My.Application.Info
            Me.Text = "About " & .Title
            ' An empty line sits between the company name and the description.
            lblInfo.Text = .Title & vbCrLf & String.Format("Version {0}", .Version.ToString) & vbCrLf & _
                           .Copyright & vbCrLf & .CompanyName & vbCrLf & vbCrLf & .Description
        End With
        lblInfo.SetBounds(12, 12, 360, 120)
        cmdOK.SetBounds(297, 140, 75, 23)
        cmdOK.Text = "OK"
        ' Pressing Enter clicks cmdOK, which closes the form through cmdOK_Click.
        Me.AcceptButton = cmdOK
        Me.ClientSize = New System.Drawing.Size(384, 175)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Controls.Add(lblInfo)
        Me.Controls.Add(cmdOK)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
End Class
