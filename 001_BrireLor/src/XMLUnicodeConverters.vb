' Converts text in a Word 2003 XML document to Unicode in place, wherever the effective font of a
' text run is one that LaoFontType accepts. WordXMLtoUnicode first uses ListLaoStyles to collect
' the styles that resolve to such a font, then resolves each run's font from the Normal style,
' paragraph properties and run properties, using AppliedFont for the rFonts and font-hint parts.
' After the text pass, it renames fonts throughout the run properties, default fonts and font
' table through ReplaceFonts and LaoFontType, then saves over the input file. The module fields
' nsMgr and MeterXML are reset on every call, and the progress meter only exists for large
' documents.
Option Strict On
Imports System
Imports System.Xml
Imports System.Xml.XPath

Module XMLUnicodeConverters
    ''' <summary>
    ''' This namespace manager is replaced on every call of WordXMLtoUnicode.
    ''' </summary>
    Public nsMgr As XmlNamespaceManager
    ''' <summary>
    ''' The meter is created only when there are 100 or more text nodes, and it is cleared to
    ''' Nothing on cancel and on completion.
    ''' </summary>
    Private MeterXML As Meter
    Public NSWordML As String = "http://schemas.microsoft.com/office/word/2003/wordml"
    Public NSWordHints As String = "http://schemas.microsoft.com/office/word/2003/auxHint"

    Public Function WordXMLtoUnicode(InFile As String) As String
        ' XML file must be Word's WordML format made by "Save As " with type as "XML Document"
        Dim FontScale As Double
        Dim xmlDOM As New XmlDocument
        Dim N As XmlNode
        Dim NL As XmlNodeList
        Dim NLW As Double
        Dim Percent As Integer
        Dim LastPercent As Integer
        Dim j As Integer
        Dim s As String = ""
        Dim RFonts As New WordFontDescriptor
        Dim ST As LaoStyle
        ' With no resolver, Load does not fetch external DTDs or entities that the file refers to.
        xmlDOM.XmlResolver = Nothing
        xmlDOM.Load(InFile)
        nsMgr = New System.Xml.XmlNamespaceManager(xmlDOM.NameTable)
        nsMgr.AddNamespace("w", NSWordML)
        nsMgr.AddNamespace("wx", NSWordHints)
        Dim root As XmlElement = xmlDOM.DocumentElement
        Dim IsLaoFont As Integer
        ' The result can be an empty array; in that case the style loops below run zero times and
        ' NormalFont stays "".
        Dim Styles() As LaoStyle = ListLaoStyles(root)
        Dim NormalFont As String = ""
        For Each ST In Styles
            ' Names here are style IDs, so this matches the style whose styleId is "Normal".
            If ST.Name = "Normal" Then
                NormalFont = ST.Font
                Exit For
            End If
        Next
        NL = root.GetElementsByTagName("t", NSWordML)
        ' NLW is the percent per node; with 400 nodes it is 0.25, so node 200 shows 50%, and
        ' ShowMeter is called only when the whole percent changes.
        If NL.Count >= 100 Then
            MeterXML = New Meter
            NLW = 100 / NL.Count
            LastPercent = 0
        Else
            NLW = 0
        End If
        For j = 0 To NL.Count - 1
            N = NL.Item(j)
            Dim CurrentFont As String = NormalFont
            ' Apply font from paragraph
            Dim CurrentTextNode As XmlNode = N.ParentNode
            Dim ParagraphNode As XmlNode = CurrentTextNode.ParentNode
            Dim xn As XPath.XPathNavigator = ParagraphNode.CreateNavigator
            ' The font is set by precedence, later sources overriding earlier ones: Normal, then
            ' paragraph style, then paragraph-mark rFonts, then run style, then run rFonts.
            If xn.MoveToChild("pPr", NSWordML) Then
                If xn.MoveToChild("pStyle", NSWordML) Then
                    Dim StyleName As String = xn.GetAttribute("val", NSWordML)
                    For Each ST In Styles
                        If ST.Name = StyleName Then
                            CurrentFont = ST.Font
                            Exit For
                        End If
                    Next
                    xn.MoveToParent()
                End If
                If xn.MoveToChild("rPr", NSWordML) Then
                    If xn.MoveToChild("rFonts", NSWordML) Then
                        ' Stepping back to rPr is needed because AppliedFont looks for rFonts
                        ' among the children of the node it is given.
                        xn.MoveToParent()
                        CurrentFont = AppliedFont(xn, RFonts, CurrentFont)
                    End If
                    xn.MoveToParent()
                End If
            End If
            ' Apply font from Text Node
            xn = CurrentTextNode.CreateNavigator
            ' The navigator is rebuilt on every pass, so it is not moved back to the run
            ' afterwards.
            If xn.MoveToChild("rPr", NSWordML) Then
                If xn.MoveToChild("rStyle", NSWordML) Then
                    Dim StyleName As String = xn.GetAttribute("val", NSWordML)
                    For Each ST In Styles
                        If ST.Name = StyleName Then
                            CurrentFont = ST.Font
                            Exit For
                        End If
                    Next
                    xn.MoveToParent()
                End If
                If xn.MoveToChild("rFonts", NSWordML) Then
                    xn.MoveToParent()
                    CurrentFont = AppliedFont(xn, RFonts, CurrentFont)
                End If
            End If
            IsLaoFont = LaoFontType(CurrentFont, s, FontScale)
            ' CByte raises an OverflowException if LaoFontType returns more than 255.
            If IsLaoFont > 0 Then N.InnerText = ToUnicode(N.InnerText, CByte(IsLaoFont))
            If NLW > 0 Then
                ' Cancellation is checked only while the meter is active, and returning here skips
                ' the save, so the file on disk stays untouched.
                If Meter.Cancelled = True Then
                    If Not MeterXML Is Nothing Then
                        MeterXML = Nothing
                    End If
                    Return "Cancelled"
                End If
                Percent = CInt(j * NLW)
                If Percent <> LastPercent And Not MeterXML Is Nothing Then MeterXML.ShowMeter(Percent)
                LastPercent = Percent
            End If
        Next j
        ' Now replace font names
        NL = root.GetElementsByTagName("rPr", NSWordML)
        ' Each rPr starts from NormalFont, so an rPr with no font of its own still gets
        ' ReplaceFonts, and so a w:lang, whenever the Normal font qualifies.
        For j = 0 To NL.Count - 1
            Dim CurrentFont As String = NormalFont
            Dim rpr As XPathNavigator = NL.Item(j).CreateNavigator
            CurrentFont = AppliedFont(rpr, RFonts, CurrentFont)
            ' Whatever s holds after the LaoFontType call is the name written back, so s is seeded
            ' with the current font first.
            s = CurrentFont
            If LaoFontType(CurrentFont, s) > 0 Then
                ReplaceFonts(rpr, s, FontScale)
            End If
        Next
        ' Finally must check DocumentDefaultfonts
        Dim defaultFonts As XPathNavigator
        ' The lookup uses the literal prefixed name w:fonts, so it matches only when the file uses
        ' the w prefix.
        NL = root.GetElementsByTagName("w:fonts")
        If NL.Count > 0 Then
            defaultFonts = NL.Item(0).CreateNavigator
            If defaultFonts.MoveToChild("defaultFonts", NSWordML) Then
                If defaultFonts.MoveToAttribute("ascii", NSWordML) Then
                    If LaoFontType(defaultFonts.Value, s) > 0 Then defaultFonts.SetValue(s)
                    defaultFonts.MoveToParent()
                End If
                If defaultFonts.MoveToAttribute("h-ansi", NSWordML) Then
                    If LaoFontType(defaultFonts.Value, s) > 0 Then defaultFonts.SetValue(s)
                    defaultFonts.MoveToParent()
                End If
                If defaultFonts.MoveToAttribute("cs", NSWordML) Then
                    If LaoFontType(defaultFonts.Value, s) > 0 Then defaultFonts.SetValue(s)
                    defaultFonts.MoveToParent()
                Else
                    ' An absent cs attribute is added with the current value of s, which was left
                    ' by the last LaoFontType call.
                    defaultFonts.CreateAttribute("w", "cs", NSWordML, s)
                End If
                defaultFonts.MoveToParent()
            End If
            If defaultFonts.MoveToChild("font", NSWordML) Then
                ' change font names from Thai to Lao
                Do
                    ' The loop visits each sibling font element in turn and renames only those
                    ' that LaoFontType accepts.
                    If defaultFonts.MoveToAttribute("name", NSWordML) Then
                        If LaoFontType(defaultFonts.Value, s) > 0 Then
                            defaultFonts.SetValue(s)
                        End If
                        defaultFonts.MoveToParent()
                    End If
                Loop While defaultFonts.MoveToNext("font", NSWordML)
                defaultFonts.MoveToParent()
            End If
        End If
        If Not MeterXML Is Nothing Then
            If NLW <> 0 Then MeterXML.StopMeter()
            MeterXML = Nothing
        End If
        ' The converted document overwrites the input file, and this line is reached only when the
        ' run was not cancelled.
        xmlDOM.Save(InFile)
        Return "OK"
    End Function
    ''' <summary>
    ''' Styles are read in document order, so a basedOn parent passes on its font only if it appears
    ''' earlier and was itself kept as a Lao style.
    ''' </summary>
    Private Function ListLaoStyles(root As XmlElement) As LaoStyle()
        ' The array starts with length zero and grows by one for each style kept.
        Dim Ls(-1) As LaoStyle
        Dim j As Integer
        Dim xn As XPath.XPathNavigator
        Dim ParentStyle As String
        Dim NL As XmlNodeList
        Dim ST As LaoStyle
        Dim CurrentFont As String
        Dim IsLaoFont As Integer
        Dim StyleID As String
        Dim StyleType As String
        Dim rPr As New WordFontDescriptor
        j = 0
        NL = root.GetElementsByTagName("style", NSWordML)
        For iCount As Integer = 0 To NL.Count - 1
            CurrentFont = ""
            xn = NL.Item(iCount).CreateNavigator
            ' GetAttribute returns "" when basedOn is absent, which matches no stored style, so
            ' the font starts empty.
            ParentStyle = xn.GetAttribute("basedOn", NSWordML)
            For Each ST In Ls
                If ST.Name = ParentStyle Then CurrentFont = ST.Font
            Next
            StyleID = xn.GetAttribute("styleId", NSWordML)
            StyleType = xn.GetAttribute("type", NSWordML)
            ' Fonts under pPr/rPr are applied first, and a style's own rPr then overrides them.
            If xn.MoveToChild("pPr", NSWordML) Then
                If xn.MoveToChild("rPr", NSWordML) Then
                    CurrentFont = AppliedFont(xn, rPr, CurrentFont)
                    xn.MoveToParent()
                End If
                xn.MoveToParent()
            End If
            If xn.MoveToChild("rPr", NSWordML) Then
                CurrentFont = AppliedFont(xn, rPr, CurrentFont)
                xn.MoveToParent()
            End If
            ' A style that never gets a font, or whose font LaoFontType rejects, is dropped.
            If CurrentFont <> "" Then
                IsLaoFont = LaoFontType(CurrentFont)
                If IsLaoFont > 0 Then
                    ST = New LaoStyle
                    With ST
                        .Name = StyleID
                        .Type = StyleType
                        .Font = CurrentFont
                    End With
                    ReDim Preserve Ls(j)
                    Ls(j) = ST
                    j += 1
                End If
            End If
        Next
        Return Ls
    End Function

    ''' <summary>
    ''' The navigator must be on an rPr-like element, and it ends where it started. The wx:font hint
    ''' outranks rFonts through Name: with rFonts ascii "X" and hint "Y", the result is "Y". If
    ''' neither source gives a name, sFont is returned and wf is left unchanged.
    ''' </summary>
    Public Function AppliedFont(x As XPathNavigator, ByRef wf As WordFontDescriptor, sFont As String) As String
        Dim wf0 As New WordFontDescriptor
        Dim RetVal As String = sFont
        ' Missing attributes read as "", which lets Name skip them.
        If x.MoveToChild("rFonts", NSWordML) Then
            With wf0
                .Ascii = x.GetAttribute("ascii", NSWordML)
                .ANSI = x.GetAttribute("h-ansi", NSWordML)
                .CS = x.GetAttribute("cs", NSWordML)
            End With
            x.MoveToParent()
            RetVal = wf0.Name
        End If
        If x.MoveToChild("font", NSWordHints) Then
            wf0.xVal = x.GetAttribute("val", NSWordHints)
            x.MoveToParent()
            RetVal = wf0.Name
        End If
        ' An empty result means both sources were absent or blank, so the inherited font is kept.
        If RetVal = "" Then Return sFont
        wf = wf0
        Return RetVal
    End Function
    ''' <summary>
    ''' The navigator must be on an rPr. The three rFonts attributes and the wx:font val are renamed
    ''' to sFont, and the language is set to "LA".
    ''' </summary>
    Public Sub ReplaceFonts(x As XPathNavigator, sFont As String, fScale As Double)
        ' Only cs is created when missing; a missing ascii or h-ansi stays absent.
        If x.MoveToChild("rFonts", NSWordML) Then
            If x.MoveToAttribute("ascii", NSWordML) Then
                x.SetValue(sFont)
                x.MoveToParent()
            End If
            If x.MoveToAttribute("h-ansi", NSWordML) Then
                x.SetValue(sFont)
                x.MoveToParent()
            End If
            ' The ascii and h-ansi branches already returned to rFonts, so the navigator is on
            ' rFonts whichever branch runs here.
            If x.MoveToAttribute("cs", NSWordML) Then
                x.SetValue(sFont)
                x.MoveToParent()
            Else
                x.CreateAttribute("w", "cs", NSWordML, sFont)
            End If
            x.MoveToParent()
        End If
        If x.MoveToChild("font", NSWordHints) Then
            If x.MoveToAttribute("val", NSWordHints) Then
                x.SetValue(sFont)
                x.MoveToParent()
            End If
            x.MoveToParent()
        End If
        ' An existing w:lang gets its val and bidi overwritten or added, while a missing w:lang is
        ' appended with both.
        If x.MoveToChild("lang", NSWordML) Then
            If x.MoveToAttribute("val", NSWordML) Then
                x.SetValue("LA")
                x.MoveToParent()
            Else
                x.CreateAttribute("w", "val", NSWordML, "LA")
            End If
            If x.MoveToAttribute("bidi", NSWordML) Then
                x.SetValue("LA")
                x.MoveToParent()
            Else
                x.CreateAttribute("w", "bidi", NSWordML, "LA")
            End If
            x.MoveToParent()
        Else
            ' AppendChildElement leaves the navigator on rPr, so it then moves into the new lang
            ' element to add the attributes.
            x.AppendChildElement("w", "lang", NSWordML, Nothing)
            If x.MoveToChild("lang", NSWordML) Then
                x.CreateAttribute("w", "val", NSWordML, "LA")
                x.CreateAttribute("w", "bidi", NSWordML, "LA")
            End If
            x.MoveToParent()
        End If
    End Sub
End Module
''' <summary>
''' This class holds the font names read from one rFonts and its font hint, with "" meaning unset.
''' </summary>
Class WordFontDescriptor
    Public Ascii As String = ""
    Public ANSI As String = ""
    Public CS As String = ""
    Public xVal As String = ""
    ''' <summary>
    ''' The first non-empty name is returned, in the order xVal, Ascii, ANSI, CS; the result is ""
    ''' when all four are empty.
    ''' </summary>
    Public Function Name() As String
        Dim s As String
        For Each s In New String() {xVal, Ascii, ANSI, CS}
            If s <> "" Then Return s
        Next
        Return ""
    End Function
End Class
''' <summary>
''' Name holds the styleId, and Font holds the font resolved through basedOn and the style's own run
''' properties.
''' </summary>
Class LaoStyle
    Public Name As String
    Public Type As String
    Public Font As String
End Class
