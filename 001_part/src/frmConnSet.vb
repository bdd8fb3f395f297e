''' <summary>
''' Connection settings: server, database, user and password, kept in edit.txt lines 1-4 the way
''' START.ReadFile reads them (user with key 2013, password with key 2010).
''' </summary>
Public Class frmConnSet
    Dim myRW As New ReadAndWriteText.ReadAndWriteText
    Dim mypass As New TextSet.PassWordzh2

    ''' <summary>
    ''' The boxes open showing the current global settings, so a field left unchanged keeps its
    ''' value when saved.
    ''' </summary>
    Private Sub frmConnSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = G_ip
        TextBox2.Text = G_Data
        TextBox3.Text = G_DataYongHu
        TextBox4.Text = G_DataMiMa
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The password alone may be empty; the other three are checked after trimming and stored
        ' trimmed, but the password is kept exactly as typed.
        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Or Trim(TextBox3.Text) = "" Then
            Label5.Text = "服务器、数据库与用户名不可以为空。"
            Exit Sub
        End If
        G_ip = Trim(TextBox1.Text)
        G_Data = Trim(TextBox2.Text)
        G_DataYongHu = Trim(TextBox3.Text)
        G_DataMiMa = TextBox4.Text
        myRW.W(1, G_ip, G_LuJing & "\edit.txt")
        myRW.W(2, G_Data, G_LuJing & "\edit.txt")
        myRW.W(3, mypass.Pass加密(G_DataYongHu, 2013), G_LuJing & "\edit.txt")
        myRW.W(4, mypass.Pass加密(G_DataMiMa, 2010), G_LuJing & "\edit.txt")
        ' Connstr is rebuilt from the same values, so code using it from here on connects with the
        ' new settings.
        Connstr = "data source=" & G_ip & ";initial catalog=" & G_Data & _
        ";user id=" & G_DataYongHu & ";password=" & G_DataMiMa & ";"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel writes nothing; the globals, edit.txt and Connstr stay as they were.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
