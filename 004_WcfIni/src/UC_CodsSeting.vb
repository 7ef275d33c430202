' Edits the settings in the Setup.ini file beside the application, using IniTools to move values
' between the file, the Setup object o and the G-prefixed arguments. Init must run first, because
' it creates WcfPara, which LoadIni and SaveIni both use. The four radio buttons and the comReSet
' list both apply presets through RapidSet. The cheAutoTcpip check box and o.GetServerFromInternet
' are kept in step: the box's handler writes Y or N, and LoadIni sets the box from the loaded
' value.
Imports IniTools
Public Class UC_CodsSeting
    ''' <summary>
    ''' The path is only read when Init builds WcfPara, so a new value takes effect at the next
    ''' Init.
    ''' </summary>
    Public FileName As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "Setup.ini"
    Public o As New Setup
    ''' <summary>
    ''' Stays Nothing until Init runs, so calling LoadIni or SaveIni before Init throws a
    ''' NullReferenceException.
    ''' </summary>
    Public WcfPara As IniTools.IniTools = Nothing
    Public Sub Init()
        WcfPara = Nothing
        WcfPara = New IniTools.IniTools(FileName)
        ' Setting Parent to Nothing takes the control out of its container altogether, not just
        ' out of view.
        File.Parent = Nothing '暂时留用暂时隐藏
        tabTime.Parent = Nothing
        textPMarkeId.SelectAll()
        textPMarkeId.Focus()
    End Sub

    ''' <summary>
    ''' Derives both service fields from the number; for example, typing 0012 gives WCF0012 and
    ''' WCF0012店.
    ''' </summary>
    Private Sub textno1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textno1.TextChanged
        TextWcfId.Text = "WCF" & textno1.Text
        TextWcfName.Text = "WCF" & textno1.Text & "店"
    End Sub
    ''' <summary>
    ''' Switching buttons raises this for both the old and the new button, and each call applies the
    ''' preset of whichever button is checked at that moment.
    ''' </summary>
    Private Sub radQtToHt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFwq.CheckedChanged, radHtToFwq.CheckedChanged, radQtToFwq.CheckedChanged, radQtToHt.CheckedChanged
        If radQtToHt.Checked = True Then
            RapidSet(EsetMode.前台跳转后台)
        End If
        If radQtToFwq.Checked = True Then
            RapidSet(EsetMode.前台直连服务器)
        End If
        If radHtToFwq.Checked = True Then
            RapidSet(EsetMode.后台直连服务器)
        End If
        If radFwq.Checked = True Then
            RapidSet(EsetMode.服务器)
        End If
    End Sub
    ''' <summary>
    ''' Marks the required fields red and then fills the mode's preset fields in yellow. The server
    ''' IP colour is set before the Select Case, so it reflects the check box state before the
    ''' preset changes it.
    ''' </summary>
    Private Sub RapidSet(ByVal SetMode As EsetMode)
        textPMarkeId.BackColor = Color.Red
        textPMarkeId.ForeColor = Color.White
        textno1.BackColor = Color.Red
        textno1.ForeColor = Color.White
        TextWcfPort.BackColor = Color.Red
        TextWcfPort.ForeColor = Color.White
        TextEn.BackColor = Color.Red
        TextEn.ForeColor = Color.White
        If cheAutoTcpip.Checked Then
            TextServerIp.BackColor = Control.DefaultBackColor
            TextServerIp.ForeColor = Control.DefaultForeColor
        Else
            TextServerIp.BackColor = Color.Red
            TextServerIp.ForeColor = Color.White
        End If
        ' The single-store preset disables these two fields, so every other preset has to enable
        ' them again.
        textPMarkeId.Enabled = True
        textno1.Enabled = True
        Select Case SetMode
            Case WcfIni.EsetMode.前台跳转后台
                textbz.Text = "SC"
                textbz.BackColor = Color.Yellow
                TextWcfMode.Text = "Local"
                TextWcfMode.BackColor = Color.Yellow
                ' Setting Checked raises cheAutoTcpip_CheckedChanged, which updates o and clears
                ' TextServerIp when the box ends up checked.
                cheAutoTcpip.Checked = False
                cheAutoTcpip.BackColor = Color.Yellow
                TextEndIp.Text = "LAN"
                TextEndIp.BackColor = Color.Yellow
                textGateway.Text = "LanEnd"
                textGateway.BackColor = Color.Yellow
            Case WcfIni.EsetMode.前台直连服务器
                textbz.Text = "SC"
                textbz.BackColor = Color.Yellow
                TextWcfMode.Text = "Local"
                TextWcfMode.BackColor = Color.Yellow
                TextEndIp.Text = "WAN"
                TextEndIp.BackColor = Color.Yellow
                cheAutoTcpip.Checked = True
                cheAutoTcpip.BackColor = Color.Yellow
                textGateway.Text = "End"
                textGateway.BackColor = Color.Yellow
            Case WcfIni.EsetMode.后台直连服务器
                textbz.Text = "SC"
                textbz.BackColor = Color.Yellow
                TextWcfMode.Text = "LanEnd"
                TextWcfMode.BackColor = Color.Yellow
                TextEndIp.Text = "WAN"
                TextEndIp.BackColor = Color.Yellow
                cheAutoTcpip.Checked = True
                cheAutoTcpip.BackColor = Color.Yellow
                textGateway.Text = "End"
                textGateway.BackColor = Color.Yellow
            ' This preset leaves TextEndIp as it was and does not recolour the check box.
            Case WcfIni.EsetMode.服务器
                textbz.Text = "ALL_"
                textbz.BackColor = Control.DefaultBackColor
                TextWcfMode.Text = "End"
                TextWcfMode.BackColor = Color.Yellow
                cheAutoTcpip.Checked = True
                textGateway.Text = "End"
                textGateway.BackColor = Control.DefaultBackColor
            ' Setting textno1 to ALL_ fires textno1_TextChanged, which gives WCFALL_ and WCFALL_店.
            ' That value is 4 characters long, so it passes SaveCheck.
            Case WcfIni.EsetMode.单店版前台直连服务器
                textbz.Text = "SC"
                TextWcfMode.Text = "Local"
                TextWcfMode.BackColor = Color.Yellow
                TextEndIp.Text = "LAN"
                TextEndIp.BackColor = Color.Yellow
                cheAutoTcpip.Checked = False
                cheAutoTcpip.BackColor = Color.Yellow
                textGateway.Text = "End"
                textGateway.BackColor = Color.Yellow
                textPMarkeId.Text = ""
                textPMarkeId.BackColor = Color.Yellow
                textPMarkeId.Enabled = False
                textno1.Text = "ALL_"
                textno1.BackColor = Color.Yellow
                textno1.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Item 0 of the mode list maps to item 1 of the end list, and any other mode maps to item 0.
    ''' If this fires during RapidSet, RapidSet's later TextEndIp assignment replaces what it set.
    ''' </summary>
    Private Sub TextWcfMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextWcfMode.SelectedIndexChanged
        If TextWcfMode.Text = TextWcfMode.Items(0) Then
            TextEndIp.Text = TextEndIp.Items(1)
        Else
            TextEndIp.Text = TextEndIp.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first failing field, shows a warning, focuses that field and returns False. The
    ''' number must have at least 4 characters after trimming, so 12 fails and 0012 passes.
    ''' </summary>
    Public Function SaveCheck() As Boolean
        If textno1.Text.Trim.Length < 4 Then
            MsgBox("请输入正确的编号！", MsgBoxStyle.Exclamation, "警告")
            textno1.SelectAll()
            textno1.Focus()
            Return False
        End If
        If TextWcfId.Text.Trim = "" Then
            MsgBox("请输入正确的服务编号！", MsgBoxStyle.Exclamation, "警告")
            TextWcfId.SelectAll()
            TextWcfId.Focus()
            Return False
        End If
        If TextWcfName.Text.Trim = "" Then
            MsgBox("请输入正确的服务名称！", MsgBoxStyle.Exclamation, "警告")
            TextWcfName.SelectAll()
            TextWcfName.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub cheAutoTcpip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheAutoTcpip.CheckedChanged
        If o Is Nothing Then Exit Sub
        If cheAutoTcpip.Checked Then
            ' Checking the box clears any server IP that was typed in.
            o.GetServerFromInternet.Value = "Y"
            TextServerIp.Text = ""
        Else
            o.GetServerFromInternet.Value = "N"
        End If
    End Sub
    Public Sub SaveIni()
        ' Does not call SaveCheck, so callers that need validation must call SaveCheck first. The
        ' success message appears only if SaveAll returns without throwing.
        WcfPara.SaveAll(o, GWcf, Gcon)
        MsgBox("保存成功！！！", MsgBoxStyle.Information, "提示")
    End Sub
    Public Sub LoadIni()
        WcfPara.LoadAll(o, GWcf, Gtimeout, Gcon, Gfile, Gsfile)
        ' Any value other than Y, including an empty one, leaves the box unchecked. Setting the
        ' box raises its handler, which writes the matching Y or N back to o.
        If o.GetServerFromInternet.Value = "Y" Then
            cheAutoTcpip.Checked = True
        Else
            cheAutoTcpip.Checked = False
        End If
    End Sub
    Private Sub comReSet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comReSet.SelectedIndexChanged
        If comReSet.SelectedIndex = 0 Then
            RapidSet(EsetMode.前台跳转后台)
        End If
        If comReSet.SelectedIndex = 1 Then
            RapidSet(EsetMode.前台直连服务器)
        End If
        If comReSet.SelectedIndex = 2 Then
            RapidSet(EsetMode.后台直连服务器)
        End If
        If comReSet.SelectedIndex = 3 Then
            RapidSet(EsetMode.服务器)
        End If
        If comReSet.SelectedIndex = 4 Then
            RapidSet(EsetMode.单店版前台直连服务器)
        End If
    End Sub
End Class
