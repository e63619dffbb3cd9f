''' <summary>
''' Holds the program's message texts as public module-level strings and loads them from a
''' per-language INI file. Apply_Language opens the file named after myset_program_language in the
''' language folder under the startup path. It walks the keys of the file's [Language] section and
''' copies each value into the field whose name matches the key, ignoring case. Other code and the
''' tests read these fields for messages and list cells, so they carry text only after
''' Apply_Language has run. Running it again with another language overwrites only the keys the new
''' file supplies.
''' </summary>
Module language

    ' Message texts, filled from language\<myset_program_language>.ini by Apply_Language.
    Public langConst00 As String
    ''' <summary>
    ''' Each field is Nothing until a matching key is read, so anything shown before Apply_Language
    ''' runs gets no text.
    ''' </summary>
    Public langConst01 As String
    Public langConst02 As String
    Public langConst03 As String
    Public langConst04 As String
    Public langConst05 As String
    Public langConst06 As String
    Public langConst07 As String
    Public langConst08 As String
    Public langConst09 As String
    Public langConst10 As String
    Public langConst11 As String
    Public langConst12 As String
    Public langConst13 As String
    Public langConst14 As String
    ''' <summary>
    ''' There is no langConst15 field and no case for it, so a langconst15 key in the file is read
    ''' and then dropped.
    ''' </summary>
    Public langConst16 As String
    Public langConst17 As String
    Public langConst18 As String
    Public langConst19 As String
    Public langConst20 As String
    Public langConst21 As String
    Public langConst22 As String
    Public langConst23 As String
    Public langConst24 As String
    Public langConst25 As String
    Public langConst26 As String
    Public langConst27 As String
    Public langConst28 As String
    Public langConst29 As String
    Public langConst30 As String
    Public langConst31 As String
    Public langConst32 As String
    Public langConst33 As String
    Public langConst34 As String
    Public langConst35 As String
    Public langConst36 As String
    Public langConst37 As String
    Public langConst38 As String
    Public langConst39 As String
    Public langConst40 As String
    Public langConst41 As String
    Public langConst42 As String
    Public langConst43 As String
    Public langConst44 As String
    ''' <summary>
    ''' Numbers 45 to 48 have no field here and no case in Apply_Language, so keys with those
    ''' numbers are ignored.
    ''' </summary>
    Public langConst49 As String
    Public langConst50 As String
    Public langConst51 As String
    Public langConst52 As String
    Public langConst53 As String
    Public langConst54 As String
    Public langConst55 As String
    Public langConst56 As String
    Public langConst57 As String
    Public langConst58 As String
    Public langConst59 As String
    Public langConst60 As String
    Public langConst61 As String
    Public langConst62 As String
    Public langConst63 As String
    Public langConst64 As String
    Public langConst65 As String
    Public langConst66 As String
    Public langConst67 As String
    Public langConst68 As String
    Public langConst69 As String
    Public langConst70 As String
    Public langConst71 As String
    Public langConst72 As String
    Public langConst73 As String
    Public langConst74 As String
    Public langConst75 As String
    Public langConst76 As String
    Public langConst77 As String
    Public langConst78 As String
    ''' <summary>
    ''' langConst87 follows langConst78 directly, so keys numbered 79 to 86 match nothing.
    ''' </summary>
    Public langConst87 As String
    ''' <summary>
    ''' These texts come from their own keys, langcoverconst00 to langcoverconst03, in the same
    ''' [Language] section.
    ''' </summary>
    Public langCoverConst00 As String
    Public langCoverConst01 As String
    Public langCoverConst02 As String
    Public langCoverConst03 As String

    ''' <summary>
    ''' Reads the [Language] keys of language\&lt;myset_program_language&gt;.ini into the texts above.
    ''' A key the file lacks keeps its current text.
    ''' </summary>
    Public Sub Apply_Language()
        ' The path is the startup folder as returned by Handle_Backslash, then language\, then the
        ' language name and .ini. For "English" that gives language\English.ini, the file the
        ' start test expects to find after the first start.
        Dim langFile As New IniFile(Handle_Backslash(Application.StartupPath, 1) & "language\" & myset_program_language & ".ini", False)
        ' Only the [Language] section is read, so keys in any other section leave every field
        ' untouched.
        Dim langKeys As ArrayList = langFile.GetKeys("Language")
        ' With no keys the upper bound is -1, the body never runs, and every field keeps its
        ' earlier value.
        For j As Integer = 0 To langKeys.Count - 1
            ' name and value are reached by late binding on each ArrayList item, so an item
            ' lacking either member throws at run time rather than being skipped.
            Dim langText As String = langKeys(j).value
            ' The key is lowercased before matching, so LangConst05, LANGCONST05 and langconst05
            ' all fill langConst05. A name that differs from every case after lowercasing is
            ' skipped without error.
            Select Case langKeys(j).name.ToString.ToLower
                ' A key that occurs twice is assigned each time, so the occurrence that comes
                ' later in the list from GetKeys wins.
                Case "langconst00" : langConst00 = langText
                Case "langconst01" : langConst01 = langText
                Case "langconst02" : langConst02 = langText
                Case "langconst03" : langConst03 = langText
                Case "langconst04" : langConst04 = langText
                Case "langconst05" : langConst05 = langText
                Case "langconst06" : langConst06 = langText
                Case "langconst07" : langConst07 = langText
                Case "langconst08" : langConst08 = langText
                Case "langconst09" : langConst09 = langText
                Case "langconst10" : langConst10 = langText
                Case "langconst11" : langConst11 = langText
                Case "langconst12" : langConst12 = langText
                Case "langconst13" : langConst13 = langText
                Case "langconst14" : langConst14 = langText
                Case "langconst16" : langConst16 = langText
                Case "langconst17" : langConst17 = langText
                Case "langconst18" : langConst18 = langText
                Case "langconst19" : langConst19 = langText
                Case "langconst20" : langConst20 = langText
                Case "langconst21" : langConst21 = langText
                Case "langconst22" : langConst22 = langText
                Case "langconst23" : langConst23 = langText
                Case "langconst24" : langConst24 = langText
                Case "langconst25" : langConst25 = langText
                Case "langconst26" : langConst26 = langText
                Case "langconst27" : langConst27 = langText
                Case "langconst28" : langConst28 = langText
                Case "langconst29" : langConst29 = langText
                Case "langconst30" : langConst30 = langText
                Case "langconst31" : langConst31 = langText
                Case "langconst32" : langConst32 = langText
                Case "langconst33" : langConst33 = langText
                Case "langconst34" : langConst34 = langText
                Case "langconst35" : langConst35 = langText
                Case "langconst36" : langConst36 = langText
                Case "langconst37" : langConst37 = langText
                Case "langconst38" : langConst38 = langText
                Case "langconst39" : langConst39 = langText
                Case "langconst40" : langConst40 = langText
                Case "langconst41" : langConst41 = langText
                Case "langconst42" : langConst42 = langText
                Case "langconst43" : langConst43 = langText
                Case "langconst44" : langConst44 = langText
                Case "langconst49" : langConst49 = langText
                Case "langconst50" : langConst50 = langText
                Case "langconst51" : langConst51 = langText
                Case "langconst52" : langConst52 = langText
                Case "langconst53" : langConst53 = langText
                Case "langconst54" : langConst54 = langText
                Case "langconst55" : langConst55 = langText
                Case "langconst56" : langConst56 = langText
                Case "langconst57" : langConst57 = langText
                Case "langconst58" : langConst58 = langText
                Case "langconst59" : langConst59 = langText
                Case "langconst60" : langConst60 = langText
                Case "langconst61" : langConst61 = langText
                Case "langconst62" : langConst62 = langText
                Case "langconst63" : langConst63 = langText
                Case "langconst64" : langConst64 = langText
                Case "langconst65" : langConst65 = langText
                Case "langconst66" : langConst66 = langText
                Case "langconst67" : langConst67 = langText
                Case "langconst68" : langConst68 = langText
                Case "langconst69" : langConst69 = langText
                Case "langconst70" : langConst70 = langText
                Case "langconst71" : langConst71 = langText
                Case "langconst72" : langConst72 = langText
                Case "langconst73" : langConst73 = langText
                Case "langconst74" : langConst74 = langText
                Case "langconst75" : langConst75 = langText
                Case "langconst76" : langConst76 = langText
                Case "langconst77" : langConst77 = langText
                Case "langconst78" : langConst78 = langText
                Case "langconst87" : langConst87 = langText
                Case "langcoverconst00" : langCoverConst00 = langText
                Case "langcoverconst01" : langCoverConst01 = langText
                Case "langcoverconst02" : langCoverConst02 = langText
                Case "langcoverconst03" : langCoverConst03 = langText
            End Select
        Next
    End Sub

End Module
