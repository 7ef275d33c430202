<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The settings window as the program opens it: WcfIni holding UC_CodsSeting1, Setup.ini beside the program.</summary>
Public Class WcfIniTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own settings
    ''' window, and Dispose closes it.
    ''' </summary>
    Private ReadOnly fForm As New WcfIni.WcfIni
    ''' <summary>
    ''' Field initializers run in order, so this control must be found before the next line reads
    ''' its FileName.
    ''' </summary>
    Private ReadOnly uSeting As WcfIni.UC_CodsSeting = Find(Of WcfIni.UC_CodsSeting)(fForm, "UC_CodsSeting1")
    ''' <summary>
    ''' All tests share this one file path, which is why test parallelization is turned off for the
    ''' assembly.
    ''' </summary>
    Private ReadOnly sIni As String = uSeting.FileName
    Private ReadOnly lMessages As New List(Of String)

    Public Sub New()
        ' Deleting the file first lets each test start with no Setup.ini beside the program.
        If File.Exists(sIni) Then File.Delete(sIni)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        fForm.Dispose()
        If File.Exists(sIni) Then File.Delete(sIni)
    End Sub

    ''' <summary>
    ''' Searches all nested controls and takes the first match by name. With no match, indexing the
    ''' empty result throws; a match of another type makes CType throw.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal cParent As Control, ByVal sName As String) As T
        Return CType(cParent.Controls.Find(sName, True)(0), T)
    End Function

    Private Function Field(ByVal sName As String) As Control
        Return Find(Of Control)(uSeting, sName)
    End Function

    Private Sub Open()
        ' DoEvents lets the form's load handling run, so the fields are filled before any
        ' assertion reads them.
        fForm.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>clicks a button; every message box it opens is noted by its caption and closed</summary>
    Private Sub Click(ByVal sButton As String)
        ' PerformClick blocks while a modal window is open. This Windows Forms timer still ticks
        ' inside that window's message loop, so it can note and close the window and let the click
        ' return.
        Using tClose As New Timer With {.Interval = 100}
            AddHandler tClose.Tick,
                Sub()
                    ' Closing a form changes Application.OpenForms, so the loop walks a copied
                    ' list rather than the live collection.
                    For Each fOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                        If fOpen IsNot fForm AndAlso fOpen.Modal Then
                            lMessages.Add(fOpen.Text)
                            fOpen.Close()
                        End If
                    Next
                End Sub
            tClose.Start()
            Find(Of Button)(fForm, sButton).PerformClick()
            Application.DoEvents()
        End Using
    End Sub

    <Fact>
    Public Sub Opens_With_Setup_Defaults_Where_No_Ini_Lies_Beside()
        Open()
        Assert.Equal("0001", Field("textno1").Text)
        Assert.Equal("WCF01", Field("TextWcfId").Text)
        Assert.Equal("WCF0001店", Field("TextWcfName").Text)
        Assert.Equal("8525", Field("TextWcfPort").Text)
        Assert.Equal("LanEnd", Field("textGateway").Text)
        Assert.False(Find(Of CheckBox)(uSeting, "cheAutoTcpip").Checked)
    End Sub

    <Fact>
    Public Sub Opens_With_The_Values_Of_Setup_Ini()
        ' Written in Encoding.Default, the same encoding the save test uses to read the file back,
        ' so the Chinese name matches.
        File.WriteAllText(sIni, "[Wcf]" & vbCrLf & "No1=0007" & vbCrLf & "WcfId=WCF0007" & vbCrLf & "WcfName=WCF0007店" & vbCrLf &
                          "P_MarketId=M01" & vbCrLf & "GetServerFromInternet=Y" & vbCrLf, System.Text.Encoding.Default)
        Open()
        Assert.Equal("0007", Field("textno1").Text)
        Assert.Equal("WCF0007店", Field("TextWcfName").Text)
        Assert.Equal("M01", Field("textPMarkeId").Text)
        Assert.True(Find(Of CheckBox)(uSeting, "cheAutoTcpip").Checked)
    End Sub

    <Fact>
    Public Sub Presets_Fill_And_Colour_The_Fields()
        Open()
        Dim cPreset As ComboBox = Find(Of ComboBox)(uSeting, "comReSet")
        ' Setting SelectedIndex raises the change handler at once, so the fields are already
        ' updated when the next assertion runs.
        cPreset.SelectedIndex = 0
        Assert.Equal("Local|LAN|LanEnd", Field("TextWcfMode").Text & "|" & Field("TextEndIp").Text & "|" & Field("textGateway").Text)
        Assert.Equal(Color.Red, Field("textno1").BackColor)
        Assert.Equal(Color.Yellow, Field("TextWcfMode").BackColor)
        cPreset.SelectedIndex = 2
        Assert.Equal("LanEnd|WAN|End", Field("TextWcfMode").Text & "|" & Field("TextEndIp").Text & "|" & Field("textGateway").Text)
        Assert.True(Find(Of CheckBox)(uSeting, "cheAutoTcpip").Checked)
        cPreset.SelectedIndex = 3
        Assert.Equal("ALL_", Field("textbz").Text)
        Assert.Equal(Control.DefaultBackColor, Field("textGateway").BackColor)
        ' Preset 4 puts ALL_ into the number and disables it and the market field.
        cPreset.SelectedIndex = 4
        Assert.Equal("ALL_", Field("textno1").Text)
        Assert.False(Field("textno1").Enabled)
        Assert.False(Field("textPMarkeId").Enabled)
        ' Going back to preset 1 after 4 shows that the number field is enabled again.
        cPreset.SelectedIndex = 1
        Assert.True(Field("textno1").Enabled)
        Assert.Equal("Local|WAN|End", Field("TextWcfMode").Text & "|" & Field("TextEndIp").Text & "|" & Field("textGateway").Text)
    End Sub

    <Fact>
    Public Sub Number_Fills_Service_Id_And_Name_And_Auto_Ip_Clears_Server_Ip()
        Open()
        ' Changing the number's text fills the id and name from it, so 0002 gives WCF0002 and
        ' WCF0002店.
        Field("textno1").Text = "0002"
        Assert.Equal("WCF0002", Field("TextWcfId").Text)
        Assert.Equal("WCF0002店", Field("TextWcfName").Text)
        Field("TextServerIp").Text = "127.0.0.1"
        ' Ticking the box empties a server IP that was typed before it.
        Find(Of CheckBox)(uSeting, "cheAutoTcpip").Checked = True
        Assert.Equal("", Field("TextServerIp").Text)
        Assert.Equal("Y", uSeting.o.GetServerFromInternet.Value)
    End Sub

    <Fact>
    Public Sub Save_Writes_Setup_Ini_And_A_Restart_Shows_It()
        Open()
        Field("textno1").Text = "0003"
        Field("textPMarkeId").Text = "M03"
        Field("TextWcfPort").Text = "9001"
        Find(Of CheckBox)(uSeting, "cheAutoTcpip").Checked = True
        Click("btnSave")
        ' Save opens two modal windows, and their captions are noted in order; the first is
        ' captioned 提示.
        Assert.Equal(2, lMessages.Count)
        Assert.Equal("提示", lMessages(0))
        Dim sText As String = File.ReadAllText(sIni, System.Text.Encoding.Default)
        ' Each line is checked with Contains, so the order of keys is not tested. EndIp= has an
        ' empty value under [host].
        For Each sLine In {"[host]", "EndIp=", "[Wcf]", "No1=0003", "WcfId=WCF0003", "WcfName=WCF0003店", "P_MarketId=M03", "WcfPort=9001",
                           "WcfMode=Local", "Gateway=LanEnd", "dbtype=Sqlite", "GetServerFromInternet=Y"}
            Assert.Contains(sLine, sText)
        Next
        ' A second window reads the saved file on opening, so this checks that saving and loading
        ' agree.
        Using fAgain As New WcfIni.WcfIni
            fAgain.Show()
            Application.DoEvents()
            Assert.Equal("WCF0003店", Find(Of Control)(fAgain, "TextWcfName").Text)
            Assert.Equal("9001", Find(Of Control)(fAgain, "TextWcfPort").Text)
            Assert.True(Find(Of CheckBox)(fAgain, "cheAutoTcpip").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Save_Refuses_A_Number_Of_Fewer_Than_4_Characters()
        Open()
        ' The text is four characters long but only 12 after trimming, and the test expects the
        ' save to be refused.
        Field("textno1").Text = " 12 "
        Click("btnSave")
        Assert.Single(lMessages)
        Assert.Equal("警告", lMessages(0))
        ' A refused save writes no file.
        Assert.False(File.Exists(sIni))
    End Sub

    <Fact>
    Public Sub Load_Rereads_An_Ini_Edited_While_Open_And_Exit_Closes()
        Open()
        ' The file is written after the window has opened with defaults, so only btnLoad can bring
        ' these values in.
        File.WriteAllText(sIni, "[Wcf]" & vbCrLf & "No1=0042" & vbCrLf & "WcfName=分店42" & vbCrLf, System.Text.Encoding.Default)
        Click("btnLoad")
        Assert.Equal("0042", Field("textno1").Text)
        Assert.Equal("分店42", Field("TextWcfName").Text)
        Click("BtnClose")
        Assert.False(fForm.Visible)
    End Sub
End Class
