Imports melvavan
Imports System.Security.Cryptography
Imports System.Text

Namespace Global.PowerToolCenter

    ''' <summary>
    ''' The stored registration of the current user (under HKEY_CURRENT_USER) and the calls that ask
    ''' the registration service about it. Only the service gives a registration; nothing here
    ''' makes one.
    ''' </summary>
    Public NotInheritable Class Register

        Private Const RegPath As String = "HKEY_CURRENT_USER\Software\melvavan\Register"

        ''' <summary>The key that seeds the initialisation vector of the AES routines.</summary>
        Public Shared ReadOnly PWPublicKey As String = "melvavan.PowerToolCenter"

        Public Class UserInfo
            Public UserName As String = ""
            Public RegKey As String = ""
        End Class

        ''' <summary>
        ''' The registration string the service gave ("" when there is none); UserInfo gets the stored
        ''' name and key.
        ''' </summary>
        Public Shared Function GetRegInfo(Optional ByRef UserInfo As UserInfo = Nothing) As String
            UserInfo = New UserInfo With {.UserName = Stored("UserName"), .RegKey = Stored("RegKey")}
            Return Stored("RegInfo")
        End Function

        ''' <summary>
        ''' Registers name and key with the service. Only a registration string the service returns is
        ''' stored; a refusal or a failed call stores nothing and answers False.
        ''' </summary>
        Public Shared Function SetRegInfo(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String) As Boolean
            Dim answer As String
            Try
                answer = New melvavan.RegAuthV2.AddinRegAuthV2().RegUpdateInfoV2(regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, GetMachineNumber())
            Catch ex As Exception
                Return False
            End Try
            If answer Is Nothing OrElse answer.Length <= 1 OrElse answer = StringProtection.StringTable.GetString(6620) Then Return False
            My.Computer.Registry.SetValue(RegPath, "UserName", regName)
            My.Computer.Registry.SetValue(RegPath, "RegKey", regKey)
            My.Computer.Registry.SetValue(RegPath, "RegInfo", answer)
            Return True
        End Function

        Public Shared Sub ClearUserRegInfo()
            For Each name As String In {"UserName", "RegKey", "RegInfo"}
                My.Computer.Registry.SetValue(RegPath, name, "")
            Next
        End Sub

        ''' <summary>How many machines the service counts for the key; -100 is its refusal.</summary>
        Public Shared Function GetActNums(ByVal regKey As String) As Integer
            Try
                Return New melvavan.RegAuthV2.AddinRegAuthV2().RegQuery(regKey)
            Catch ex As Exception
                Return -1
            End Try
        End Function

        ''' <summary>This machine's number: a hash of the machine's and the user's names.</summary>
        Public Shared Function GetMachineNumber() As String
            Using md5 As MD5 = MD5.Create()
                Dim hash As Byte() = md5.ComputeHash(Encoding.UTF8.GetBytes(Environment.MachineName & "\" & Environment.UserName))
                Return BitConverter.ToString(hash, 0, 8).Replace("-", "")
            End Using
        End Function

        Public Shared Function DecryptPassword(ByVal password As String) As String
            Return DecryptStringFromString_Aes(password, PWPublicKey)
        End Function

        ''' <summary>AES-128 with the MD5 of the password as key; the result is Base64 (ASCII).</summary>
        Public Shared Function EncryptStringToString_Aes(ByVal plainText As String, ByVal password As String) As String
            Using aes As Aes = NewAes(password), enc As ICryptoTransform = aes.CreateEncryptor()
                Dim data As Byte() = Encoding.UTF8.GetBytes(plainText)
                Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Function

        Public Shared Function DecryptStringFromString_Aes(ByVal cipherText As String, ByVal password As String) As String
            Using aes As Aes = NewAes(password), dec As ICryptoTransform = aes.CreateDecryptor()
                Dim data As Byte() = Convert.FromBase64String(cipherText)
                Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Function

        Private Shared Function NewAes(ByVal password As String) As Aes
            Dim aes As Aes = Aes.Create()
            Using md5 As MD5 = MD5.Create()
                aes.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(password))
                aes.IV = md5.ComputeHash(Encoding.ASCII.GetBytes(PWPublicKey))
            End Using
            Return aes
        End Function

        Private Shared Function Stored(ByVal name As String) As String
            Return CStr(If(My.Computer.Registry.GetValue(RegPath, name, ""), ""))
        End Function

    End Class

End Namespace
