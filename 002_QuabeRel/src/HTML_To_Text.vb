Option Explicit On 

''' <summary>
''' HTML2Text is the only public member. The other functions support it.
''' </summary>
Module HTML_To_Text
    ' This function converts an HTML text to an other text.

    Public Function HTML2Text(ByVal HTMLString As String) As String
        ' Runtime errors do not reach the caller. Execution continues with the next statement, so
        ' bad input yields a partial or unusual result instead of an exception.
        On Error Resume Next
        'Input HTML string

        Dim curChar As String
        Dim TagName As String
        Dim c As Long
        Dim spcCounter As Long
        Dim spcLimit As Long
        Dim CurSpc As String
        Dim SpcFlag As Boolean
        Dim HTMLSpecChar As Boolean
        Dim DoneFlag As Boolean
        Dim AnchHRef As String
        Dim formatted As Boolean
        Dim LineEndFlag As Boolean
        Dim TDWidth As Long
        Dim TRFlag As Boolean
        Dim TDFlag As Boolean
        Dim FormatPara As Boolean
        Dim IsCommented As Boolean
        Dim ScriptFlag As Boolean
        Dim CrLinePos As Long
        Dim OlFlag As Boolean
        Dim UlFlag As Boolean
        Dim ListNbr As Integer
        Dim anoth_curChar As String
        Dim CG1 As Long
        Dim End_HTMLSpChar As Long

        'Output pure text string
        Dim NewText As String
        Dim HTMLSpecial As String

        TagName = ""
        HTMLSpecial = ""
        FormatPara = True

        c = 1
        'Initialize value
        DoneFlag = True
        SpcFlag = True
        CrLinePos = 0
        CurSpc = ""
        HTMLSpecChar = False
        LineEndFlag = False
        TRFlag = False
        TDFlag = False
        IsCommented = False

        ' c is the 1-based position in HTMLString and moves forward once per pass at the end of
        ' the loop. Branches that read further leave c on the last character they used.
        Do Until c > Len(HTMLString)
            'Initialize new line in case is not TAG related
            curChar = ""
            'Read HTML character from input string
            curChar = Mid(HTMLString, c, 1)

            'Treat html TAGS
            If curChar = "<" And HTMLSpecChar = False Then

                'Position of tag name in c
                c = c + 1
                ' Tag extraction stops at the '>' or one character before the end of the input. On
                ' '>', c stays there and the step at the end of the main loop moves past it.
                spcCounter = 1
                TagName = ""
                'Extract full tag
                Do Until c = Len(HTMLString)

                    curChar = Mid(HTMLString, c, 1)

                    If curChar <> ">" Then
                        TagName = TagName & curChar
                        c = c + 1
                    End If

                    'Tag found, extraction stops
                    If curChar = ">" Or c >= Len(HTMLString) Then
                        ' If a line break or other control character directly follows the tag, the
                        ' line already ends in the source. The next block tag then adds no extra
                        ' break.
                        If c < Len(HTMLString) Then
                            If (Asc(Mid(HTMLString, c + 1, 1)) < 32) Then
                                LineEndFlag = True
                            End If
                        End If
                        Exit Do
                    End If

                    ' Inside the body the name stops at the start of a comment, whose text the
                    ' comment branch below passes over.
                    If IsCommented And TagName = "!--" Then
                        Exit Do
                    End If
                Loop

                'Initialize values
                TagName = Trim(TagName)
                SpcFlag = False
                DoneFlag = False

                ' This looks at the whitespace right after the tag to decide whether the output
                ' line counts as ended. c is not moved here.
                spcCounter = c + 1

                'End of input html string
                If spcCounter >= Len(HTMLString) Then
                    ' When the tag closes on the last or second-last character, conversion stops
                    ' here. A single character after it is not written.
                    Exit Do
                End If

                curChar = Mid(HTMLString, spcCounter, 1)
                'Handle spaces in tag name
                If Asc(curChar) <= 32 Then
                    curChar = ""
                    Do
                        curChar = curChar & Mid(HTMLString, spcCounter, 1)
                        If curChar = "<" Then
                            If SpcFlag Then
                                LineEndFlag = True
                            End If
                            Exit Do
                        End If
                        If Asc(curChar) > 32 Then
                            ' If the last whitespace before text was a plain space, the line is
                            ' not treated as ended. A line break or tab ends it.
                            LineEndFlag = (Not DoneFlag)
                            Exit Do
                        End If
                        If Asc(curChar) <= 32 Then
                            SpcFlag = True
                            DoneFlag = (Asc(curChar) = 32)
                        End If

                        spcCounter = spcCounter + 1
                        If spcCounter >= Len(HTMLString) Then
                            Exit Do
                        End If
                        curChar = ""
                    Loop
                End If

                ' Opening tags are handled here and closing tags in the Else branch. Names are
                ' compared exactly as written in upper case.
                If InStr(Left(TagName, 1), "/") = 0 Then
                    ' The title text is copied as-is up to the next '<' and followed by a blank
                    ' line. c steps back one so the loop's increment lands on that '<'.
                    If Left(TagName, 5) = "TITLE" Then
                        'Skip title tag
                        c = c + 1
                        Do
                            curChar = Mid(HTMLString, c, 1)
                            If curChar = "<" And curChar <> vbCr And curChar <> vbLf Or c = Len(HTMLString) Then
                                If HTMLSpecChar = False And ScriptFlag = False Then
                                    NewText = NewText & vbCrLf & vbCrLf
                                End If
                                CrLinePos = 0
                                LineEndFlag = True
                                c = c - 1
                                Exit Do
                            End If
                            NewText = NewText & curChar
                            c = c + 1
                        Loop

                    ElseIf Left(TagName, 4) = "BODY" And ScriptFlag = False Then
                        ' Text is written only after a BODY tag has been seen, since the text
                        ' branch runs only while IsCommented is True. Before it, only tag-driven
                        ' breaks and the title appear.
                        IsCommented = True
                    ElseIf (TagName = "P" Or Left(TagName, 2) = "P ") And (ScriptFlag = False) Then
                        ' A paragraph adds a blank line unless a line has just ended, so breaks do
                        ' not pile up.
                        If FormatPara = True Then
                            If LineEndFlag = False And ScriptFlag = False And HTMLSpecChar = False Then
                                NewText = NewText & vbCrLf & vbCrLf
                                CrLinePos = 0
                                LineEndFlag = True
                            End If
                        End If
                    ElseIf (TagName = "TR" Or Left(TagName, 3) = "TR ") And ScriptFlag = False Then
                        'define place for new line
                        spcCounter = c + 1
                        TDWidth = 0
                        TRFlag = False

                        Do
                            CurSpc = Mid(HTMLString, spcCounter, 1)

                            If CurSpc = "<" Then
                                AnchHRef = ""
                                Do
                                    spcCounter = spcCounter + 1
                                    If spcCounter >= Len(HTMLString) Then
                                        Exit Do
                                    End If
                                    CurSpc = Mid(HTMLString, spcCounter, 1)
                                    If CurSpc <> ">" Then
                                        AnchHRef = AnchHRef & CurSpc
                                    Else
                                        Exit Do
                                    End If
                                Loop
                            End If

                            If (AnchHRef = "/TR" Or AnchHRef = "/TABLE") And ScriptFlag = False Then
                                ' Everything outside tags counts toward the width, including
                                ' whitespace and the raw text of entities.
                                formatted = (TDWidth < 65)
                                Exit Do
                            ElseIf (AnchHRef = "TABLE" Or Left(AnchHRef, 6) = "TABLE ") And ScriptFlag = False Then
                                ' A nested table also forces each cell onto its own line.
                                formatted = False
                                Exit Do
                            ElseIf (AnchHRef = "TD" Or Left(AnchHRef, 3) = "TD " Or AnchHRef = "TH" Or Left(AnchHRef, 3) = "TH ") And ScriptFlag = False Then
                                spcCounter = spcCounter + 1
                                'finds new line
                                TRFlag = False
                                Do
                                    If spcCounter >= Len(HTMLString) Then
                                        Exit Do
                                    End If

                                    CurSpc = Mid(HTMLString, spcCounter, 1)

                                    Select Case CurSpc
                                        'TAG
                                        Case "<"
                                            '<BR> <BR/> are new line
                                            spcCounter = spcCounter + 1
                                            HTMLSpecial = ""
                                            Do
                                                If spcCounter >= Len(HTMLString) Then
                                                    Exit Do
                                                End If
                                                If Mid(HTMLString, spcCounter, 1) <> ">" Then
                                                    HTMLSpecial = HTMLSpecial & Mid(HTMLString, spcCounter, 1)
                                                Else
                                                    Exit Do
                                                End If
                                                spcCounter = spcCounter + 1
                                            Loop

                                            ' Spaces are removed only for the end-of-cell test.
                                            If RemoveAllSpaces(HTMLSpecial) = "/TD" Then
                                                AnchHRef = ""
                                                Exit Do
                                            ElseIf (HTMLSpecial = "P" Or Left(HTMLSpecial, 2) = "P " Or HTMLSpecial = "BR" Or Left(HTMLSpecial, 3) = "BR ") And ScriptFlag = False Then
                                                ' A paragraph or line break inside a cell forces
                                                ' per-line layout, because 66 is above the
                                                ' 65-character limit.
                                                TDWidth = 66
                                                Exit Do
                                            End If

                                            'Normal text
                                        Case Else
                                            If TRFlag = False And ScriptFlag = False Then
                                                TDWidth = TDWidth + 1
                                            End If
                                    End Select
                                    spcCounter = spcCounter + 1
                                Loop

                            End If

                            ' If the input ends before a closing row or table tag is found,
                            ' formatted keeps its value from the previous row. A cell's look-ahead
                            ' can already stand past the end.
                            If (spcCounter >= Len(HTMLString)) Then
                                Exit Do
                            End If
                            spcCounter = spcCounter + 1
                        Loop

                        ' Each row starts on a new line, and the cell separator is reset so the
                        ' first cell gets no leading spaces.
                        TDWidth = 0
                        NewText = NewText & vbCrLf
                        CrLinePos = 0
                        LineEndFlag = True
                        TDFlag = False
                    ElseIf TagName = "TD" Or Left(TagName, 3) = "TD " Or TagName = "TH" Or Left(TagName, 3) = "TH " Then
                        ' formatted comes from the look-ahead of the enclosing row.
                        If formatted = True Then
                            If TDFlag = True Then
                                NewText = NewText & Space(3)
                            End If
                            TDFlag = True
                        Else
                            NewText = NewText & vbCrLf
                            LineEndFlag = True
                        End If
                    ElseIf TagName = "BR" Or TagName = "TABLE" Or Left(TagName, 5) = "TABLE" Then
                        If FormatPara = True Then
                            If LineEndFlag = False Then
                                NewText = NewText & vbCrLf
                                CrLinePos = 0
                                LineEndFlag = True
                            End If
                        End If

                    ElseIf TagName = "OPTION" Or Left(TagName, 7) = "OPTION " Then
                        ' An option starts a new, indented line but does not mark the line as
                        ' ended.
                        NewText = NewText & vbCrLf & vbTab
                        CrLinePos = 0

                    ElseIf TagName = "SCRIPT" Or Left(TagName, 7) = "SCRIPT " Then
                        ' Output stays suppressed until a closing script tag, which is matched
                        ' after spaces are removed.
                        ScriptFlag = True
                    ElseIf Left(TagName, 3) = "!--" And IsCommented = True Then
                        ' A comment opened inside the body suppresses both text and tag handling
                        ' until "-->" is found in the dash case below.
                        HTMLSpecChar = True
                    ElseIf TagName = "OL" Or Left(TagName, 3) = "OL " Then
                        OlFlag = True
                        NewText = NewText & vbCrLf & vbCrLf
                        CrLinePos = 0
                    ElseIf TagName = "UL" Or Left(TagName, 3) = "UL " Then
                        UlFlag = True
                        NewText = NewText & vbCrLf & vbCrLf
                        CrLinePos = 0
                    ElseIf TagName = "LI" Or Left(TagName, 3) = "LI " Then
                        NewText = NewText & vbCrLf
                        CrLinePos = 0
                        If OlFlag = True Then
                            ' Numbering continues until a closing list tag resets it.
                            ListNbr = ListNbr + 1
                            NewText = NewText & ListNbr & ". "
                            CrLinePos = CrLinePos + 2
                        Else
                            ' Chr(149) is used as the bullet mark.
                            NewText = NewText & Chr(149) & " "
                            CrLinePos = CrLinePos + 2
                        End If
                    End If
                Else

                    If Left(RemoveAllSpaces(TagName), 7) = "/SCRIPT" Then
                        ScriptFlag = False
                    End If

                    If FormatPara = True Then
                        ' Only the first three characters are compared after spaces are removed,
                        ' so closing list tags with extra text still match.
                        Select Case Left(RemoveAllSpaces(TagName), 3)
                            Case "/OL"
                                OlFlag = False
                                If LineEndFlag = False Then
                                    NewText = NewText & vbCrLf & vbCrLf
                                    CrLinePos = 0
                                    LineEndFlag = True
                                End If
                                ListNbr = 0
                            Case "/UL"
                                UlFlag = False
                                If LineEndFlag = False Then
                                    NewText = NewText & vbCrLf & vbCrLf
                                    CrLinePos = 0
                                    LineEndFlag = True
                                End If
                        End Select
                    End If
                End If
            Else
                curChar = Mid(HTMLString, c, 1)
                If IsCommented = True Then

                    Select Case curChar
                        'trigger on html special char
                        Case "<"
                            If HTMLSpecChar = False And ScriptFlag = False Then
                                c = c - 1
                                TagName = ""
                                CurSpc = ""
                            End If
                        ' Runs of spaces collapse to one. At column 75 a line break is added after
                        ' the space.
                        Case " "
                            If SpcFlag = False Then
                                If HTMLSpecChar = False And ScriptFlag = False Then
                                    NewText = NewText & curChar
                                End If
                                SpcFlag = True
                                CrLinePos = CrLinePos + 1

                                If CrLinePos >= 75 Then
                                    NewText = NewText & vbCrLf
                                    CrLinePos = 0
                                End If
                            End If
                            'Stop html special char sequence
                        Case "-"
                            ' Inside a comment, this scans forward from the dash to the first '>'
                            ' whose preceding text ends in "-->" once spaces are removed. So "--
                            ' >" also closes the comment. c then jumps to that point. If no end is
                            ' found before the input ends, c is not moved and output stays
                            ' suppressed.
                            If FormatPara = True Then
                                If HTMLSpecChar = True Then
                                    anoth_curChar = ""
                                    CG1 = c
                                    End_HTMLSpChar = 0
                                    Do
                                        anoth_curChar = anoth_curChar & Mid(HTMLString, CG1, 1)
                                        If Mid(HTMLString, CG1, 1) = ">" Then
                                            CurSpc = RemoveAllSpaces(anoth_curChar)
                                            If Right(CurSpc, 3) = "-->" Then
                                                HTMLSpecChar = False
                                                Exit Do
                                            End If
                                        End If
                                        If CG1 = Len(HTMLString) Then
                                            Exit Do
                                        End If
                                        CG1 = CG1 + 1
                                        End_HTMLSpChar = End_HTMLSpChar + 1
                                    Loop
                                    If CG1 < Len(HTMLString) Then
                                        c = c + End_HTMLSpChar
                                    End If
                                Else
                                    SpcFlag = False
                                    NewText = NewText & "-"
                                    DoneFlag = False
                                    LineEndFlag = False
                                    CrLinePos = CrLinePos + 1
                                End If

                            End If
                        ' '&' starts an entity only if a ';' appears within the next 7 characters
                        ' and before any other '&'. For example, "&nbsp;" is decoded, while
                        ' "&AT&T" is written literally.
                        Case "&"
                            'si caracter special html
                            anoth_curChar = ""
                            HTMLSpecial = False
                            For CG1 = c + 1 To c + 7
                                anoth_curChar = Mid(HTMLString, CG1, 1)
                                If anoth_curChar = ";" Then
                                    HTMLSpecial = True
                                    Exit For
                                End If
                                If anoth_curChar = "&" Then
                                    HTMLSpecial = False
                                    Exit For
                                End If
                            Next CG1
                            If HTMLSpecial = True Then
                                TagName = ""
                                'extrage sequence
                                c = c + 1
                                ' This collects the entity name between '&' and ';'. It leaves c
                                ' on the ';', which the step at the end of the loop passes over.
                                Do
                                    curChar = Mid(HTMLString, c, 1)
                                    If curChar = ";" Then
                                        Exit Do
                                    Else
                                        TagName = TagName & curChar
                                    End If
                                    c = c + 1
                                Loop
                                If HTMLSpecChar = False And ScriptFlag = False Then
                                    ' An unknown name decodes to an empty string, so nothing is
                                    ' written for it.
                                    anoth_curChar = HTMLSpecChar2ASCII(TagName)
                                    NewText = NewText & anoth_curChar
                                    SpcFlag = False
                                    DoneFlag = False
                                    LineEndFlag = False
                                    CrLinePos = CrLinePos + Len(anoth_curChar)
                                End If
                            Else
                                If HTMLSpecChar = False And ScriptFlag = False Then
                                    NewText = NewText & "&"
                                    SpcFlag = False
                                    DoneFlag = False
                                    LineEndFlag = False
                                    CrLinePos = CrLinePos + 1
                                End If
                            End If
                        Case Else
                            FormatPara = True
                            ' Control characters such as line breaks and tabs become a single
                            ' space and take part in the same wrapping. Character code 31 falls in
                            ' neither branch and is dropped.
                            If Asc(curChar) < 31 Then
                                If (SpcFlag = False) Then
                                    If (HTMLSpecChar = False) Then
                                        If (ScriptFlag = False) Then
                                            NewText = NewText + " "
                                        End If
                                    End If
                                    CrLinePos = CrLinePos + 1
                                    SpcFlag = True

                                    If (CrLinePos >= 75) Then
                                        NewText = NewText + vbCrLf
                                        CrLinePos = 0
                                    End If
                                End If
                            Else
                                If HTMLSpecChar = False And ScriptFlag = False And Asc(curChar) > 31 Then
                                    NewText = NewText & curChar
                                    SpcFlag = False
                                    DoneFlag = False
                                    LineEndFlag = False
                                    CrLinePos = CrLinePos + 1
                                End If
                            End If
                    End Select
                End If

            End If
            c = c + 1
        Loop
        HTML2Text = NewText
    End Function
    ''' <summary>
    ''' This is True only when both strings match exactly, including case. It tells whether an
    ''' entity name was written all in lower case.
    ''' </summary>
    Private Function BinaryEqualityTest(ByVal String1 As String, ByVal String2 As String) As Boolean
        'Binary (case sensitive) equality test
        BinaryEqualityTest = StrComp(String1, String2, vbBinaryCompare) = 0
    End Function


    Private Function HTMLSpecChar2ASCII(ByVal HTMLCode As String) As String
        '  Convert html special chars or Decimal Unicode Values to ASCII value string
        '     http://www.eki.ee/letter/chartable.html
        ' This function expect html special code as stated above 
        ' otherwise returns only the HTMLCode value found
        Dim AsciiChar As String
        Dim TestChar As String

        AsciiChar = ""
        TestChar = ""
        ' The Select matches the lower-cased name, while HTMLCode keeps the original case to
        ' choose between capital and small letters. For example, "Eacute" gives Chr(201) and
        ' "eacute" gives Chr(233).
        TestChar = LCase(HTMLCode)


        ' Numeric entities are read as decimal only. A hexadecimal form such as "#x41" is not
        ' numeric and matches no name, so it yields an empty string.
        If Left(TestChar, 1) = "#" Then
            TestChar = Mid(TestChar, 2)
        End If

        If IsNumeric(TestChar) Then
            'decimal unicode values
            If Val(TestChar) > 256 Then
                AsciiChar = ""
            Else
                AsciiChar = Chr(Val(TestChar))
            End If
        Else
            ' Names not listed leave AsciiChar empty, so the entity produces no output.
            Select Case TestChar
                Case "quot" 'quotation mark
                    AsciiChar = Chr(34)
                Case "amp" 'ampersand
                    AsciiChar = "&"
                Case "lt" 'less than
                    AsciiChar = "<"
                Case "gt" 'greater than
                    AsciiChar = ">"
                Case "nbsp" 'non-breaking space
                    AsciiChar = Chr(160)
                Case "iexcl" 'inverted exclamation mark
                    AsciiChar = Chr(161)
                Case "cent" 'cent sign
                    AsciiChar = Chr(162)
                Case "pound" 'pound sign
                    AsciiChar = Chr(163)
                Case "curren" 'currency sign
                    AsciiChar = Chr(164)
                Case "yen" 'yen sign
                    AsciiChar = Chr(165)
                Case "brvbar" 'broken vertical bar
                    AsciiChar = Chr(166)
                Case "sect" 'section sign
                    AsciiChar = Chr(167)
                Case "uml" 'diaeresis
                    AsciiChar = Chr(168)
                Case "copy" 'copyright sign
                    AsciiChar = Chr(169)
                Case "ordf" 'feminine ordinal indicator
                    AsciiChar = Chr(170)
                Case "laquo" 'left-pointing double angle quotation mark
                    AsciiChar = Chr(171)
                Case "not" 'not sign
                    AsciiChar = Chr(172)
                Case "shy" 'soft hyphen
                    AsciiChar = Chr(173)
                Case "reg" 'registered sign
                    AsciiChar = Chr(174)
                Case "macr" 'macron
                    AsciiChar = Chr(175)
                Case "deg" 'degree sign
                    AsciiChar = Chr(176)
                Case "plusmn" 'plus-minus sign
                    AsciiChar = Chr(177)
                Case "sup2" 'superscript two
                    AsciiChar = Chr(178)
                Case "sup3" 'superscript three
                    AsciiChar = Chr(179)
                Case "acute" 'acute accent
                    AsciiChar = Chr(180)
                Case "micro" 'micro sign
                    AsciiChar = Chr(181)
                Case "para" 'pilcrow sign
                    AsciiChar = Chr(182)
                Case "middot" 'middle dot
                    AsciiChar = Chr(183)
                Case "cedil" 'cedilla
                    AsciiChar = Chr(184)
                Case "sup1" 'superscript one
                    AsciiChar = Chr(185)
                Case "ordm" 'masculine ordinal indicator
                    AsciiChar = Chr(186)
                Case "raquo" 'right-pointing double angle quotation mark
                    AsciiChar = Chr(187)
                Case "frac14" 'vulgar fraction one quarter
                    AsciiChar = Chr(188)
                Case "frac12" 'vulgar fraction one half
                    AsciiChar = Chr(189)
                Case "frac34" 'vulgar fraction three quarters
                    AsciiChar = Chr(190)
                Case "iquest" 'inverted question mark
                    AsciiChar = Chr(191)
                Case "agrave" 'latin capital letter a with grave / latin small letter a with grave
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(224), Chr(192))
                Case "aacute" 'latin capital letter a with acute / latin small letter a with acute 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(225), Chr(193))
                Case "acirc" 'latin capital letter a with circumflex / latin small letter a with circumflex 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(226), Chr(194))
                Case "atilde" 'latin capital letter a with tilde / latin small letter a with tilde 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(227), Chr(195))
                Case "auml" 'latin capital letter a with diaeresis / latin small letter a with diaeresis 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(228), Chr(196))
                Case "aring" 'latin capital letter a with ring above / latin small letter a with ring above 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(229), Chr(197))
                Case "aelig" 'latin capital letter ae / latin small letter ae 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(230), Chr(198))
                Case "ccedil" 'latin capital letter c with cedilla / latin small letter c with cedilla 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(231), Chr(199))
                Case "egrave" 'latin capital letter e with grave / latin small letter e with grave 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(232), Chr(200))
                Case "eacute" 'latin capital letter e with acute / latin small letter e with acute 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(233), Chr(201))
                Case "ecirc" 'latin capital letter e with circumflex / latin small letter e with circumflex 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(234), Chr(202))
                Case "euml" 'latin capital letter e with diaeresis / latin small letter e with diaeresis 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(235), Chr(203))
                Case "igrave" 'latin capital letter i with grave / latin small letter i with grave 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(236), Chr(204))
                Case "iacute" 'latin capital letter i with acute / latin small letter i with acute 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(237), Chr(205))
                Case "icirc" 'latin capital letter i with circumflex / latin small letter i with circumflex 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(238), Chr(206))
                Case "iuml" 'latin capital letter i with diaeresis / latin small letter i with diaeresis 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(239), Chr(207))
                Case "eth" 'latin capital letter eth / latin small letter eth 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(240), Chr(208))
                Case "ntilde" 'latin capital letter n with tilde / latin small letter n with tilde 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(241), Chr(209))
                Case "ograve" 'latin capital letter o with grave / latin small letter o with grave 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(242), Chr(210))
                Case "oacute" 'latin capital letter o with acute / latin small letter o with acute 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(243), Chr(211))
                Case "ocirc" 'latin capital letter o with circumflex / latin small letter o with circumflex 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(244), Chr(212))
                Case "otilde" 'latin capital letter o with tilde / latin small letter o with tilde 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(245), Chr(213))
                Case "otilde" 'latin capital letter o with tilde / latin small letter o with tilde 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(245), Chr(213))
                Case "ouml" 'latin capital letter o with diaeresis / latin small letter o with diaeresis 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(246), Chr(214))
                Case "times" 'multiplication sign 
                    AsciiChar = Chr(215)
                Case "oslash" 'latin capital letter o with stroke / latin small letter o with stroke 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(248), Chr(216))
                Case "ugrave" 'latin capital letter u with grave / latin small letter u with grave 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(249), Chr(217))
                Case "uacute" 'latin capital letter u with acute / latin small letter u with acute 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(250), Chr(218))
                Case "ucirc" 'latin capital letter u with circumflex / latin small letter u with circumflex 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(251), Chr(219))
                Case "uuml" 'latin capital letter u with diaeresis / latin small letter u with diaeresis 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(252), Chr(220))
                Case "yacute" 'latin capital letter y with acute / latin small letter y with acute 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(253), Chr(221))
                Case "thorn" 'latin capital letter thorn / latin small letter thorn 
                    AsciiChar = IIf(BinaryEqualityTest(TestChar, HTMLCode), Chr(254), Chr(222))
                Case "szlig" 'latin small letter sharp s 
                    AsciiChar = Chr(223)
                Case "divide" 'division sign 
                    AsciiChar = Chr(247)
                Case "yuml" 'latin small letter y with diaeresis 
                    AsciiChar = Chr(255)
            End Select
        End If
        HTMLSpecChar2ASCII = AsciiChar
    End Function
    ''' <summary>
    ''' This removes only the space character. Tabs and line breaks are kept. Empty or all-space
    ''' input returns an empty string.
    ''' </summary>
    Private Function RemoveAllSpaces(ByVal InputString As String) As String
        'Will remove all spaces in input string
        Dim Ln As Long
        Dim c As Long
        Dim newStr As String
        Dim chrSearch As String
        Dim NewChar As Long

        Ln = Len(InputString)
        newStr = InputString
        NewChar = 1

        For c = 1 To Ln
            chrSearch = Mid(InputString, c, 1)
            If chrSearch <> " " Then
                ' Kept characters are packed to the front of the copy. NewChar never passes c, so
                ' the write never gets ahead of the read.
                Mid(newStr, NewChar, 1) = chrSearch
                NewChar = NewChar + 1
            End If
        Next c
        If NewChar > 1 Then
            newStr = Left(newStr, NewChar - 1)
        Else
            newStr = ""
        End If
        RemoveAllSpaces = newStr
    End Function
End Module
