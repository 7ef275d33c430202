' Stand-in for the outside library IniGale: an INI file read as sections of keys.
' The reading is handed on to ini-parser-netstandard, as in IniTools.

Namespace IniGale

    Public Class IniGale
        Public ReadOnly Property Sections As New List(Of IniSection)

        ''' <summary>reads sFile; its sections are added to those held where bMerge, replace them otherwise</summary>
        Public Sub Load(ByVal sFile As String, ByVal bMerge As Boolean)
            If Not bMerge Then Sections.Clear()
            For Each dSection As SectionData In IniTools.IniFile.Load(sFile).Sections
                Dim iSection As New IniSection With {.Name = dSection.SectionName}
                For Each dKey As KeyData In dSection.Keys
                    iSection.Keys.Add(New IniSection.IniKey With {.Name = dKey.KeyName, .Value = dKey.Value})
                Next
                Sections.Add(iSection)
            Next
        End Sub

        Public Class IniSection
            Public Property Name As String
            Public ReadOnly Property Keys As New List(Of IniKey)

            Public Class IniKey
                Public Property Name As String
                Public Property Value As String
            End Class
        End Class
    End Class
End Namespace
