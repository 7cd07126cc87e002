Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' The licence check: the registration code stored with the user name must equal the code that
''' check derives from that name by a one-way hash.
''' </summary>
Public Class login
    Public ReadOnly Property registok() As Boolean
        Get
            Dim reg As New operatereg
            reg.keyname = "software\dorsazo\LAN Messenger"
            Return check(CStr(reg.getreg("username")), CStr(reg.getreg("regcode")))
        End Get
    End Property

    Public Function check(ByVal username As String, ByVal regcode As String) As Boolean
        If username = "" Or regcode = "" Then
            Return False
        End If
        Dim hash() As Byte = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("LAN Messenger|" + username))
        Return regcode.Trim().ToUpper() = BitConverter.ToString(hash, 0, 10).Replace("-", "")
    End Function
End Class
