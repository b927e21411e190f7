Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Public Class Class1

    ''' <summary>
    ''' The ProcessorId of this computer's first processor, read through WMI (Win32_Processor).
    ''' </summary>
    Function GetCPU_ID() As String
        Dim cpu_id As String = ""
        Dim mc As New ManagementClass("Win32_Processor")
        For Each mo As ManagementObject In mc.GetInstances()
            cpu_id = mo("ProcessorId").ToString()
            Exit For
        Next
        Return cpu_id
    End Function

    ''' <summary>
    ''' The MD5 of the text (UTF-8) as lowercase hex, the first ws characters of it (32 = all).
    ''' </summary>
    Function MD5(ByVal text As String, ByVal ws As Integer) As String
        Dim md5_sc As New MD5CryptoServiceProvider
        Dim md5_hs As New StringBuilder
        For Each b As Byte In md5_sc.ComputeHash(Encoding.UTF8.GetBytes(text))
            md5_hs.Append(b.ToString("x2"))
        Next
        Return Left(md5_hs.ToString(), ws)
    End Function
End Class
