' STAND-IN for the host program (the web-page creator that loads GALLETO), which is not here.
' Plain holders for the members that the plug-in calls; the host program hands them in.

Namespace LMHypKernelWrp10
    ''' <summary>Stand-in for the host's kernel: the site's folder, the project's folder, its licence.</summary>
    Public Class CLMKernel
        Public WebPath As String = ""
        ' Ends with a separator: the plug-in joins "galleto.ini" to it.
        Public ScnPath As String = ""
        Public isjQueryMobileVersion As Boolean = False
        Public Licence As LMHypAppWRP10.CLMLicence
    End Class
End Namespace

Namespace LMHypAppWRP10
    ''' <summary>Stand-in for the host's project: its own FTP settings and its kernel.</summary>
    Public Class CLMProject
        Public FTPaddress As String = ""
        Public FTPport As Integer = 21
        Public FTPuser As String = ""
        Public FTPpassword As String = ""
        Public FTPremotedir As String = ""
        Public Kernel As LMHypKernelWrp10.CLMKernel

        Public Sub GetKernel(ByRef kernel As LMHypKernelWrp10.CLMKernel)
            kernel = Me.Kernel
        End Sub
    End Class

    ''' <summary>Stand-in for the host's licence. It holds what the host handed it; IsValid always refuses.</summary>
    Public Class CLMLicence
        Private ReadOnly m_serial As String
        Private ReadOnly m_key As String
        Private ReadOnly m_batch As Integer

        Public Sub New(serial As String, key As String, batch As Integer)
            m_serial = serial
            m_key = key
            m_batch = batch
        End Sub

        Public Function IsValid(n As Integer) As Integer
            Return 0
        End Function

        Public Function GetSerialNumber() As String
            Return m_serial
        End Function

        Public Function GetActivationKey() As String
            Return m_key
        End Function

        Public Function GetBatchNumber() As Integer
            Return m_batch
        End Function
    End Class
End Namespace

Namespace LMWebCreatorKernelRes10
    ''' <summary>Stand-in for the host's helpers: the licence is the kernel's.</summary>
    Public Module VBHelpers
        Public Function GetLicence(kernel As LMHypKernelWrp10.CLMKernel) As LMHypAppWRP10.CLMLicence
            Return kernel.Licence
        End Function
    End Module

    ''' <summary>
    ''' Stand-in for the host's Crypto: AES with a key made from the key string (SHA-256), a random
    ''' IV in front of the cipher text, all in Base64. An empty text stays empty.
    ''' </summary>
    Public Class Crypto
        Public Enum Providers
            DefaultProvider
        End Enum

        Public Sub New(provider As Providers)
        End Sub

        Private Shared Function MakeAes(key As String) As Security.Cryptography.Aes
            Dim aes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create()
            Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
                aes.Key = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(key))
            End Using
            Return aes
        End Function

        Public Function Encrypt(plain As String, key As String) As String
            If String.IsNullOrEmpty(plain) Then Return ""
            Using aes As Security.Cryptography.Aes = MakeAes(key)
                aes.GenerateIV()
                Dim data As Byte() = Text.Encoding.UTF8.GetBytes(plain)
                Dim cipher As Byte() = aes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
                Dim all(aes.IV.Length + cipher.Length - 1) As Byte
                aes.IV.CopyTo(all, 0)
                cipher.CopyTo(all, aes.IV.Length)
                Return Convert.ToBase64String(all)
            End Using
        End Function

        Public Function Decrypt(cipherText As String, key As String) As String
            If String.IsNullOrEmpty(cipherText) Then Return ""
            Dim all As Byte() = Convert.FromBase64String(cipherText)
            Using aes As Security.Cryptography.Aes = MakeAes(key)
                Dim iv(15) As Byte
                Array.Copy(all, iv, 16)
                aes.IV = iv
                Dim plain As Byte() = aes.CreateDecryptor().TransformFinalBlock(all, 16, all.Length - 16)
                Return Text.Encoding.UTF8.GetString(plain)
            End Using
        End Function
    End Class
End Namespace
