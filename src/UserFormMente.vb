''' <summary>
''' The licence's maintenance on this computer. It opens only past UserCheckRight, shows whom the
''' licence is for, and can release the licence from this computer.
''' </summary>
Public Class UserFormMente

    Private Sub UserFormMente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If UserCheckRight() = False Then
            Me.Close()
            Exit Sub
        End If
        LblCustomer.Text = RUser.CustomerName
        LblMachine.Text = RUser.MachineName
        If English Then
            Me.Text = "MAINTENANCE"
            Label1.Text = "User:"
            Label2.Text = "Machine:"
            btnRelease.Text = "RELEASE LICENSE"
            btnClose.Text = "CLOSE"
        End If
    End Sub

    Private Sub btnRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRelease.Click
        If ReleaseLicence() Then
            If English Then
                MsgBox("License is moved out of This Computer.")
            Else
                MsgBox("このパソコンからライセンスが外されました。")
            End If
        Else
            If English Then
                MsgBox("Can't write in Registory.")
            Else
                MsgBox("レジストリに書き込めません。")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites both markers that UserRightCheck's MakeRegS1 and MakeRegS2 write with a value other
    ''' than "MenYes", so that the check finds the licence moved out. True when both are written.
    ''' </summary>
    Friend Function ReleaseLicence() As Boolean
        Const KeyString As String = "YOUR_ENCRYPTION_KEY"
        Dim CData As New Simple3Des(KeyString)
        Dim buf As String = CData.EncryptData("MenNo")
        Dim Key1 As Microsoft.Win32.RegistryKey = ModRegistry.CreateSKey(ModRegistry.GetKey(2), "Software")
        If Key1 IsNot Nothing Then Key1 = ModRegistry.CreateSKey(Key1, "Mnte")
        Dim Key2 As Microsoft.Win32.RegistryKey = ModRegistry.CreateSKey(ModRegistry.GetKey(3), "SOFTWARE")
        If Key2 IsNot Nothing Then Key2 = ModRegistry.CreateSKey(Key2, "BvupOD")
        If Key1 Is Nothing Or Key2 Is Nothing Then Return False
        Return ModRegistry.SetRegistry(Key1, "Mentor", buf) And ModRegistry.SetRegistry(Key2, "Nfoupsj", buf)
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
