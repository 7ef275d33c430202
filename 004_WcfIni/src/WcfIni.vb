''' <summary>
''' Form that edits settings through UC_CodsSeting1: loading initializes the control and reads the
''' ini, and saving writes it back only after the control's check passes.
''' </summary>
Public Class WcfIni
    ''' <summary>
    ''' Values run 0 to 4 in declaration order; reordering members changes them.
    ''' </summary>
    Enum EsetMode
        前台跳转后台
        前台直连服务器
        后台直连服务器
        服务器
        单店版前台直连服务器
    End Enum
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        '保存
        If Not UC_CodsSeting1.SaveCheck() Then Exit Sub
        UC_CodsSeting1.SaveIni()
        MsgBox("保存成功!!")
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        UC_CodsSeting1.LoadIni()
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub WcfIni_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Init runs before either LoadIni call.
        UC_CodsSeting1.Init()
        UC_CodsSeting1.LoadIni()
        btnLoad_Click(Nothing, Nothing)
    End Sub
End Class
