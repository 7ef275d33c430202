' Stand-in for the outside library IniTools (IniTools.IniTools, IniTools.IniItem): binds the
' IniItem properties of a settings object to an INI file and to the controls that show them.
' The INI reading and writing is handed on to the NuGet package ini-parser-netstandard.

Namespace IniTools

    Public Class IniItem
        Private ReadOnly _Section As String
        Private ReadOnly _Key As String
        Private ReadOnly _Default As String

        Public Sub New(ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String)
            _Section = sSection : _Key = sKey : _Default = sDefault
            Value = sDefault
        End Sub

        Public Property Value As String

        Friend Sub Load(ByVal dData As IniData)
            Value = IniFile.Read(dData, _Section, _Key, _Default)
        End Sub

        Friend Sub Save(ByVal dData As IniData)
            IniFile.Write(dData, _Section, _Key, Value)
        End Sub
    End Class

    Public Class IniTools
        Private ReadOnly _FileName As String

        Public Sub New(ByVal sFileName As String)
            _FileName = sFileName
        End Sub

        ''' <summary>every IniItem of o takes its value from the file, then the bound controls show them</summary>
        Public Sub LoadAll(ByVal o As Object, ByVal ParamArray groups() As Control)
            Dim dData As IniData = IniFile.Load(_FileName)
            For Each iItem As IniItem In Items(o)
                iItem.Load(dData)
            Next
            For Each dPair In Bound(o, groups)
                dPair.Key.Text = dPair.Value.Value
            Next
        End Sub

        ''' <summary>the bound controls' text goes into their items, then every IniItem of o is written</summary>
        Public Sub SaveAll(ByVal o As Object, ByVal ParamArray groups() As Control)
            For Each dPair In Bound(o, groups)
                dPair.Value.Value = dPair.Key.Text
            Next
            Dim dData As IniData = IniFile.Load(_FileName)
            For Each iItem As IniItem In Items(o)
                iItem.Save(dData)
            Next
            IniFile.Save(_FileName, dData)
        End Sub

        Private Shared Function Items(ByVal o As Object) As List(Of IniItem)
            Dim lItems As New List(Of IniItem)
            For Each pInfo As PropertyInfo In o.GetType.GetProperties()
                If pInfo.PropertyType Is GetType(IniItem) AndAlso pInfo.GetIndexParameters.Length = 0 Then
                    Dim iItem As IniItem = pInfo.GetValue(o, Nothing)
                    If iItem IsNot Nothing Then lItems.Add(iItem)
                End If
            Next
            Return lItems
        End Function

        ''' <summary>a control whose name, less a leading "text", names an IniItem property of o shows that item</summary>
        Private Shared Function Bound(ByVal o As Object, ByVal groups() As Control) As List(Of KeyValuePair(Of Control, IniItem))
            Dim lBound As New List(Of KeyValuePair(Of Control, IniItem))
            For Each gBox As Control In groups
                For Each cControl As Control In gBox.Controls
                    Dim sName As String = cControl.Name
                    If sName.StartsWith("text", StringComparison.OrdinalIgnoreCase) Then sName = sName.Substring(4)
                    Dim pInfo As PropertyInfo = o.GetType.GetProperty(sName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                    If pInfo Is Nothing OrElse pInfo.PropertyType IsNot GetType(IniItem) Then Continue For
                    Dim iItem As IniItem = pInfo.GetValue(o, Nothing)
                    If iItem IsNot Nothing Then lBound.Add(New KeyValuePair(Of Control, IniItem)(cControl, iItem))
                Next
            Next
            Return lBound
        End Function
    End Class

    ''' <summary>INI files as Windows keeps them: case-insensitive names, key=value, Encoding.Default</summary>
    Friend Class IniFile
        Private Shared Function NewParser() As FileIniDataParser
            Dim pParser As New FileIniDataParser
            With pParser.Parser.Configuration
                .CaseInsensitive = True
                .AllowDuplicateKeys = True
                ' A key written twice in one section keeps its last value here, whereas the
                ' Windows profile functions return the first one.
                .OverrideDuplicateKeys = True
                .AllowDuplicateSections = True
                .SkipInvalidLines = True
                .AssigmentSpacer = ""
            End With
            Return pParser
        End Function

        Friend Shared Function Load(ByVal sFile As String) As IniData
            If Not System.IO.File.Exists(sFile) Then Return New IniData
            Return NewParser.ReadFile(sFile, System.Text.Encoding.Default)
        End Function

        Friend Shared Sub Save(ByVal sFile As String, ByVal dData As IniData)
            Dim sDir As String = System.IO.Path.GetDirectoryName(sFile)
            If sDir <> "" AndAlso Not System.IO.Directory.Exists(sDir) Then System.IO.Directory.CreateDirectory(sDir)
            dData.Configuration.AssigmentSpacer = ""
            NewParser.WriteFile(sFile, dData, System.Text.Encoding.Default)
        End Sub

        Friend Shared Function Read(ByVal dData As IniData, ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String) As String
            If Not dData.Sections.ContainsSection(sSection) Then Return sDefault
            Dim sValue As String = dData.Sections(sSection)(sKey)
            Return If(sValue, sDefault)
        End Function

        Friend Shared Sub Write(ByVal dData As IniData, ByVal sSection As String, ByVal sKey As String, ByVal sValue As String)
            If Not dData.Sections.ContainsSection(sSection) Then dData.Sections.AddSection(sSection)
            dData.Sections(sSection)(sKey) = If(sValue, "")
        End Sub
    End Class
End Namespace
