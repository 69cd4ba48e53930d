' Checks that the program may run on this computer, with UserCheckRight as the entry point and
' every step's failure giving a message and False. It first sends a randomly chosen Request string
' to the RightUser object and compares the answer with the matching Reply. It then checks the
' program name and matches the machine's network interfaces against codes from RightUser. Last, it
' reads two encrypted registry markers, creating both only when neither exists. Request, Reply and
' RUser are module state that UserCheckRight fills on each call.
Option Explicit On 
Imports System.Reflection
Imports System.Net.NetworkInformation
Imports Microsoft.Win32

Module UserRightCheck
    ''' <summary>
    ''' Set by UserCheckRight on each call, so it is Nothing until that function has run.
    ''' </summary>
    Public RUser As Mentori_UserMath.RightUser
    Dim StrValue As String
    Dim UserName As String
    Dim MachineName As String
    ''' <summary>
    ''' Sized 0 to 10, but only indexes 1 to 10 are used, matching the range of RollDice(10).
    ''' </summary>
    Dim Request(10) As String
    ''' <summary>
    ''' Reply(n) is the answer expected for Request(n), so the two tables must stay paired by index.
    ''' </summary>
    Dim Reply(10) As String
    Function UserCheckRight() As Boolean
        Dim UCR As Boolean
        Dim UIR As Boolean
        Dim USR1 As Boolean
        Dim USR2 As Boolean
        Const Key As String = "YOUR_ENCRYPTION_KEY"
        Dim CData As New Simple3Des(Key)

        Request(1) = "ABCDEFG"
        Request(2) = "EGEKREL"
        Request(3) = "KFWEMFDIOPGUOPO"
        Request(4) = "468539ERE0372"
        Request(5) = "KGMFL4URJGMV"
        Request(6) = "JRTLTPFUIDEHRKF"
        Request(7) = "FLDDOERRJFBV"
        Request(8) = "SFDFKFGERUEIEO"
        Request(9) = "POUYTEEHJKBXC"
        Request(10) = "ZCCVBNKLHDSERTUY"

        Reply(1) = "183746FJFHE84"
        Reply(2) = "KJHGFDNVCU"
        Reply(3) = "RRTBT5678934"
        Reply(4) = "GHJMNFRRERE"
        Reply(5) = "HFERPTKV83KFG"
        Reply(6) = "MXBEELEUT9"
        Reply(7) = "383JKMTGF0EP"
        Reply(8) = "DFKJRTI40TRIG"
        Reply(9) = "RLJKWRFGOFD"
        Reply(10) = "49RTIFLBKSGTE335"

        RUser = New Mentori_UserMath.RightUser

        Try
            Dim Num As Integer
            Dim ResultStr As String
            ' RollDice returns 1 to 10, so Num always indexes a filled pair.
            Num = RollDice(10)
            ResultStr = RUser.Ask(Request(Num))
            If Reply(Num) <> ResultStr Then
                If English Then
                    MsgBox("Mentori_UserMath.dll is broken.")
                Else
                    MsgBox("正常なMentori_UserMath.dllファイルがありません。")
                End If
                Return False
            End If
            ' The name returned for this query must be exactly "面取り", or the library is rejected.
            If RUser.PrName("プログラム名") <> "面取り" Then
                If English Then
                    MsgBox("Mentori_UserMath.dll is for defferent program.")
                Else
                    MsgBox("面取り用のMentori_UserMath.dllファイルではありません。")
                End If
                Return False
            End If
            UserName = RUser.CustomerName
            MachineName = RUser.MachineName
            Dim UsrCode1 As String = "UserCode1"
            Dim UsrCode2 As String = "UserCode2"
            ' GetUsrCode compares whatever UsrCode1 and UsrCode2 hold once RUser.User returns.
            RUser.User("あなたは誰", UsrCode1, UsrCode2)
            If Not GetUsrCode(UsrCode1, UsrCode2) Then
                If English Then
                    MsgBox("This License is not for this Computer.")
                Else
                    MsgBox("このパソコンのライセンスではありません。")
                End If
                Return False
            End If

            '-----------USB Disk Serial------>>>>>
            CheckRegS1(UIR, USR1)
            CheckRegS2(UCR, USR2)
            ' Neither marker exists, so both are written, S2 first and then S1. Both are read
            ' again so the flags describe the stored values.
            If UIR = False And UCR = False Then
                If MakeRegS2() = False Then
                    If English Then
                        MsgBox("Can't write in Registory S2.")
                    Else
                        MsgBox("レジストリＳ２に書き込めません。")
                    End If
                    Return False
                End If
                If MakeRegS1() = False Then
                    If English Then
                        MsgBox("Can't write in Registory S1.")
                    Else
                        MsgBox("レジストリＳ１に書き込めません。")
                    End If
                    Return False
                End If
                CheckRegS1(UIR, USR1)
                CheckRegS2(UCR, USR2)
            End If
            ' A marker that exists but does not decrypt to the expected text fails the check. If
            ' only one marker exists and it is valid, the check passes and the missing one is not
            ' recreated. For example, UIR=True, USR1=True, UCR=False gives False Or False, so the
            ' check passes.
            If (UIR = True And USR1 = False) Or (UCR = True And USR2 = False) Then
                If English Then
                    MsgBox("License is moved out of This Computer.")
                Else
                    MsgBox("このパソコンからライセンスが外されました。")
                End If
                Return False
            End If
            '-----------USB Disk Serial------<<<<<

            Return True
        Catch ex As Exception
            ' Any exception in the steps above is shown as a message and counts as a failed check.
            MsgBox(ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns a value from 1 to NumSides using one cryptographic random byte. Mod binds tighter
    ''' than +, so byte 37 with 10 sides gives 37 Mod 10 = 7, plus 1 = 8.
    ''' </summary>
    Function RollDice(ByVal NumSides As Integer) As Integer

        ' Create a byte array to hold the random value.
        Dim randomNumber(0) As Byte

        ' Create a new instance of the RNGCryptoServiceProvider.
        Dim Gen As New System.Security.Cryptography.RNGCryptoServiceProvider

        ' Fill the array with a random value.
        Gen.GetBytes(randomNumber)

        ' Convert the byte to an integer value to make the modulus operation easier.
        Dim rand As Integer = Convert.ToInt32(randomNumber(0))

        ' Return the random number mod the number
        ' of sides.  The possible values are zero-
        ' based, so we add one.
        Return rand Mod NumSides + 1

    End Function
    ''' <summary>
    ''' True when any interface's type name equals Ucode1 and its physical address equals Ucode2.
    ''' PhysicalAddress.ToString gives uppercase hex with no separators, so Ucode2 must use that
    ''' form. Both values must match on the same interface.
    ''' </summary>
    Public Function GetUsrCode(ByVal Ucode1 As String, ByVal Ucode2 As String)
        Dim computerProperties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
        ' Get a list of all network interfaces (usually one per network card, dialup, and VPN connection) 
        Dim allNetworkInterfaces As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
        For Each network As NetworkInterface In allNetworkInterfaces
            Dim properties As IPInterfaceProperties = network.GetIPProperties()
            If Ucode1 = network.NetworkInterfaceType.ToString() AndAlso Ucode2 = network.GetPhysicalAddress().ToString() Then
                Return True
            End If
        Next network
        Return False
    End Function
    ''' <summary>
    ''' R reports whether the key and value were found, and S whether the value decrypts to
    ''' "MenYes". A missing key or value leaves R False and S False, which UserCheckRight treats as
    ''' not yet created.
    ''' </summary>
    Public Sub CheckRegS1(ByRef R As Boolean, ByRef S As Boolean)
        Dim Key As Microsoft.Win32.RegistryKey
        Dim StrValue As Object
        Dim buf As String
        Dim WorkStr As String

        Const KeyString As String = "YOUR_ENCRYPTION_KEY"
        Dim CData As New Simple3Des(KeyString)

        R = True
        S = False
        ' Root selected by ModRegistry.GetKey(2); MakeRegS1 writes under the same root and path.
        Key = ModRegistry.GetKey(2)
        Key = ModRegistry.OpenSKey(Key, "Software\Mnte")
        If Key Is Nothing Then
            R = False
            Exit Sub
        End If
        StrValue = ModRegistry.GetRegistry(Key, "Mentor")
        If StrValue Is Nothing Then
            R = False
            Exit Sub
        End If

        WorkStr = CStr(StrValue)
        buf = CData.DecryptData(WorkStr)
        If buf = "MenYes" Then
            S = True
        Else
            S = False
        End If
    End Sub
    ''' <summary>
    ''' Works the same as CheckRegS1, but uses root 3 and its own subkey and value name. MakeRegS2
    ''' must use the same names.
    ''' </summary>
    Public Sub CheckRegS2(ByRef R As Boolean, ByRef S As Boolean)
        Dim Key As Microsoft.Win32.RegistryKey
        Dim StrValue As Object
        Dim buf As String
        Dim WorkStr As String

        Const KeyString As String = "YOUR_ENCRYPTION_KEY"
        Dim CData As New Simple3Des(KeyString)

        R = True
        S = False
        Key = ModRegistry.GetKey(3)
        Key = ModRegistry.OpenSKey(Key, "SOFTWARE\BvupOD")
        If Key Is Nothing Then
            R = False
            Exit Sub
        End If
        StrValue = ModRegistry.GetRegistry(Key, "Nfoupsj")
        If StrValue Is Nothing Then
            R = False
            Exit Sub
        End If

        WorkStr = CStr(StrValue)
        buf = CData.DecryptData(WorkStr)
        If buf = "MenYes" Then
            S = True
        Else
            S = False
        End If
    End Sub
    ''' <summary>
    ''' Builds Software and then Mnte under root 2, one level at a time, and stores the encrypted
    ''' marker as "Mentor". This gives CheckRegS1 the value it reads. Returns False if any key
    ''' cannot be created or the value cannot be set.
    ''' </summary>
    Private Function MakeRegS1() As Boolean
        Dim Key As Microsoft.Win32.RegistryKey
        Dim buf As String
        Const KeyString As String = "YOUR_ENCRYPTION_KEY"
        Dim CData As New Simple3Des(KeyString)

        Key = ModRegistry.GetKey(2)
        Key = ModRegistry.CreateSKey(Key, "Software")
        If Key Is Nothing Then
            Return False
        End If
        Key = ModRegistry.CreateSKey(Key, "Mnte")
        If Key Is Nothing Then
            Return False
        End If
        buf = CData.EncryptData("MenYes")
        If ModRegistry.SetRegistry(Key, "Mentor", buf) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Counterpart of MakeRegS1 for root 3, writing the value that CheckRegS2 reads back.
    ''' </summary>
    Private Function MakeRegS2() As Boolean
        Dim Key As Microsoft.Win32.RegistryKey
        Dim buf As String
        Const KeyString As String = "YOUR_ENCRYPTION_KEY"
        Dim CData As New Simple3Des(KeyString)

        Key = ModRegistry.GetKey(3)
        Key = ModRegistry.CreateSKey(Key, "SOFTWARE")
        If Key Is Nothing Then
            Return False
        End If
        Key = ModRegistry.CreateSKey(Key, "BvupOD")
        If Key Is Nothing Then
            Return False
        End If

        ' Encrypted with the same key constant as CheckRegS2, so decryption there yields "MenYes".
        buf = CData.EncryptData("MenYes")
        If ModRegistry.SetRegistry(Key, "Nfoupsj", buf) Then
            Return True
        Else
            Return False
        End If
    End Function
End Module
