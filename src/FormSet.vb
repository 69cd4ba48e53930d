''' <summary>
''' Edits Parameter.ini's six values: the editor command, the rapid rates and the corrections of
''' the machining time. OK keeps the edits, which FormMain writes to Parameter.ini when it closes.
''' </summary>
Public Class FormSet

    Private Sub FormSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtEditor.Text = UseEditor
        txtFastX.Text = FastX
        txtFastY.Text = FastY
        txtFastZ.Text = FastZ
        txtG00Hosei.Text = G00Hosei
        txtG01Hosei.Text = G01Hosei
        If English Then
            Me.Text = "PARAMETER"
            Label1.Text = "Editor:"
            Label2.Text = "X Rapid (mm/min):"
            Label3.Text = "Y Rapid (mm/min):"
            Label4.Text = "Z Rapid (mm/min):"
            Label5.Text = "G00 Correction:"
            Label6.Text = "G01 Correction:"
            btnCancel.Text = "CANCEL"
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UseEditor = txtEditor.Text
        FastX = txtFastX.Text
        FastY = txtFastY.Text
        FastZ = txtFastZ.Text
        G00Hosei = txtG00Hosei.Text
        G01Hosei = txtG01Hosei.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
