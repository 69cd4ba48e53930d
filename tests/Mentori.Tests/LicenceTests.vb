Imports Microsoft.Win32
Imports Mentori

''' <summary>
''' The licence markers behind UserCheckRight: written through ModRegistry with Simple3Des, read back
''' through CheckRegS1 and CheckRegS2, and released by the Maintenance window.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' Writes the same encrypted value into both markers, at the keys and value names that
    ''' ReleaseLicence uses.
    ''' </summary>
    Private Sub Mark(ByVal value As String)
        Dim cipher As String = New Simple3Des("YOUR_ENCRYPTION_KEY").EncryptData(value)
        Dim k1 As RegistryKey = ModRegistry.CreateSKey(ModRegistry.CreateSKey(ModRegistry.GetKey(2), "Software"), "Mnte")
        Dim k2 As RegistryKey = ModRegistry.CreateSKey(ModRegistry.CreateSKey(ModRegistry.GetKey(3), "SOFTWARE"), "BvupOD")
        Assert.True(ModRegistry.SetRegistry(k1, "Mentor", cipher))
        Assert.True(ModRegistry.SetRegistry(k2, "Nfoupsj", cipher))
    End Sub

    Private Function Markers() As Boolean()
        ' For each marker, the first flag says that it is present and the second that it holds
        ' MenYes, as the asserts below show.
        Dim r1, s1, r2, s2 As Boolean
        UserRightCheck.CheckRegS1(r1, s1)
        UserRightCheck.CheckRegS2(r2, s2)
        Return {r1, s1, r2, s2}
    End Function

    <Fact>
    Public Sub MarkersAreValidOnlyWhenTheyHoldMenYes()
        ' Clearing first makes both markers absent, whatever an earlier run left behind.
        Dispose()
        Assert.Equal({False, False, False, False}, Markers())
        Mark("MenYes")
        Assert.Equal({True, True, True, True}, Markers())
        Mark("MenNo")
        Assert.Equal({True, False, True, False}, Markers())
    End Sub

    <Fact>
    Public Sub ReleaseLeavesBothMarkersPresentAndNotValid()
        Mark("MenYes")
        ' Release must overwrite both markers, leaving them present but no longer valid.
        Assert.True(New UserFormMente().ReleaseLicence())
        Assert.Equal({True, False, True, False}, Markers())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' False keeps the delete from throwing when a tree is already gone.
        Registry.CurrentUser.DeleteSubKeyTree("Software\Mnte", False)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\BvupOD", False)
    End Sub
End Class
