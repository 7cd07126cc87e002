Imports System.Net
Imports Microsoft.Win32
''' <summary>
''' The remote contacts: the values of the remotelist key, each a contact's name with its IP address.
''' </summary>
Public Class Frmcontacter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The list is filled in the constructor, so a form obtained through defform already shows the
    ''' stored contacts.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        loadcontacts()
    End Sub

    Private Shared defaultInstance As Frmcontacter
    ''' <summary>
    ''' The form is kept as one shared instance. Once closed, the form is disposed, so the getter
    ''' builds a new one, which reloads the contacts in its constructor. Setting Nothing also makes
    ''' the next Get build a fresh form.
    ''' </summary>
    Public Shared Property defform() As Frmcontacter
        Get
            If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed = True Then
                defaultInstance = New Frmcontacter
            End If
            Return defaultInstance
        End Get
        Set(ByVal Value As Frmcontacter)
            defaultInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' The list is cleared first so that repeated calls do not duplicate rows. CreateSubKey is used
    ''' because it creates a missing remotelist key empty rather than returning Nothing. Each value
    ''' name becomes the first column and its data the second.
    ''' </summary>
    Private Sub loadcontacts()
        ListView1.Items.Clear()
        Dim rkey As RegistryKey = Registry.CurrentUser.CreateSubKey("software\dorsazo\LAN Messenger\remotelist")
        For Each contact As String In rkey.GetValueNames()
            ListView1.Items.Add(New ListViewItem(New String() {contact, rkey.GetValue(contact).ToString()}))
        Next
        rkey.Close()
    End Sub

    ''' <summary>
    ''' Name and address are both checked before anything is written. IPAddress.Parse throws on
    ''' input such as 300.1.2.3. The name is the value name, so adding an existing name overwrites
    ''' its address. Afterwards both this list and the main window's remote list are reloaded so the
    ''' two agree.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Txtname.Text = "" Then
            MessageBox.Show("请输入联系人的名称！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            IPAddress.Parse(Txtaddress.Text)
        Catch
            MessageBox.Show("IP地址 " + Txtaddress.Text + " 不正确！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger\remotelist"
        reg.writereg(Txtname.Text, Txtaddress.Text)
        Txtname.Text = ""
        Txtaddress.Text = ""
        loadcontacts()
        frmmain.defform.loadremotelist()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' The value and the main window's entry are removed by deleteremotecontact, so this form
        ' only has to reload its own list afterwards.
        frmmain.defform.deleteremotecontact(ListView1.SelectedItems(0).Text)
        loadcontacts()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
