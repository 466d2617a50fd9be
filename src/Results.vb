''' <summary>
''' The dialog behind "N More Found...": lists the IMDb matches after the first one, and keeps the
''' one chosen in SelectedLink. There is one instance, reused for every search.
''' </summary>
Public Class Results
    Inherits System.Windows.Forms.Form

    Private Shared instance As Results
    Friend WithEvents lstResults As New ListBox
    Friend WithEvents btnOK As New Button

    Public Property SelectedLink As IMDBDLL.IMDbLink

    Public Shared Function getInstance() As Results
        If instance Is Nothing OrElse instance.IsDisposed Then
            instance = New Results
        End If
        Return instance
    End Function

    Private Sub New()
        Text = "More Found"
        ClientSize = New Size(360, 240)
        lstResults.SetBounds(8, 8, 344, 192)
        btnOK.SetBounds(277, 208, 75, 24)
        btnOK.Text = "OK"
        Controls.Add(lstResults)
        Controls.Add(btnOK)
        AcceptButton = btnOK
    End Sub

    Public Sub setResults(ByVal links As List(Of IMDBDLL.IMDbLink))
        lstResults.Items.Clear()
        lstResults.Items.AddRange(links.Skip(1).ToArray())
        SelectedLink = Nothing
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, lstResults.DoubleClick
        If Not lstResults.SelectedItem Is Nothing Then
            SelectedLink = lstResults.SelectedItem
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
