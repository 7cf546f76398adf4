' Stand-in for the host program Microsoft Word (Microsoft.Office.Interop.Word): Range, Find and
' the formatting the project sets on ranges, with only the members the project calls. A range
' is the whole text, a table, a row, a cell, or characters Start to End counted as Word counts
' them in Content.Text (paragraphs end with vbCr, cells with vbCr + Chr(7), rows with one more).
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Microsoft.Office.Interop.Word

    Friend Enum RangeKind
        Content
        Table
        Row
        Cell
        Positions
    End Enum

    Public Class Range
        Friend ReadOnly Doc As Document
        Private kind As RangeKind
        Private ReadOnly element As OpenXmlElement
        Private startPos, endPos As Integer

        Friend Sub New(doc As Document, kind As RangeKind, element As OpenXmlElement)
            Me.Doc = doc
            Me.kind = kind
            Me.element = element
        End Sub

        Friend Sub New(doc As Document, start As Integer, [end] As Integer)
            Me.Doc = doc
            kind = RangeKind.Positions
            startPos = System.Math.Min(start, [end])
            endPos = System.Math.Max(start, [end])
        End Sub

        Private Function Span() As Integer()
            If kind = RangeKind.Positions Then Return {startPos, endPos}
            Dim l As Docx.Layout = Docx.Layout.Of(Doc.Body)
            If kind = RangeKind.Content Then Return {0, l.Text.Length}
            Return l.Spans(element)
        End Function

        Public Property Start As Integer
            Get
                Return Span()(0)
            End Get
            Set(value As Integer)
                ' Setting Start past End swaps the two here, so the range becomes End to the new
                ' value. Word instead moves End along to the new Start and leaves the range
                ' collapsed.
                Dim e As Integer = Span()(1)
                kind = RangeKind.Positions
                startPos = System.Math.Min(value, e) : endPos = System.Math.Max(value, e)
            End Set
        End Property

        Public Property [End] As Integer
            Get
                Return Span()(1)
            End Get
            Set(value As Integer)
                ' Setting End before Start swaps the two here. Word instead moves Start back to
                ' the new End and leaves the range collapsed.
                Dim s As Integer = Span()(0)
                kind = RangeKind.Positions
                startPos = System.Math.Min(s, value) : endPos = System.Math.Max(s, value)
            End Set
        End Property

        ''' <summary>The text as Word gives it. Setting it is possible on a cell (the end-of-cell mark in the text is
        ''' dropped, each line a paragraph, formatted as the cell's first text) and on the whole text.</summary>
        Public Property Text As String
            Get
                Dim l As Docx.Layout = Docx.Layout.Of(Doc.Body)
                Dim s As Integer() = Span()
                Dim a As Integer = System.Math.Max(0, System.Math.Min(s(0), l.Text.Length)), b As Integer = System.Math.Max(a, System.Math.Min(s(1), l.Text.Length))
                Return l.Text.ToString(a, b - a)
            End Get
            Set(value As String)
                SyncLock Doc.Sync
                    Select Case kind
                        Case RangeKind.Cell
                            Docx.SetCellText(DirectCast(element, W.TableCell), If(value, ""))
                        Case RangeKind.Content
                            Docx.SetBodyText(Doc.Body, If(value, ""))
                        Case Else
                            ' Word lets Text be set on any range, replacing its characters. Here,
                            ' any other range throws a COMException unless its span matches a
                            ' whole cell, with or without the two-character end-of-cell mark.
                            Dim cell As W.TableCell = CellAtSpan()
                            If cell Is Nothing Then Throw New COMException("Setting Text is only possible on a cell or the whole document here.")
                            Docx.SetCellText(cell, If(value, ""))
                    End Select
                End SyncLock
                Doc.Touch()
            End Set
        End Property

        Private Function CellAtSpan() As W.TableCell
            Dim l As Docx.Layout = Docx.Layout.Of(Doc.Body)
            Dim s As Integer() = Span()
            For Each kv As KeyValuePair(Of OpenXmlElement, Integer()) In l.Spans
                If TypeOf kv.Key Is W.TableCell AndAlso kv.Value(0) = s(0) AndAlso (kv.Value(1) = s(1) OrElse kv.Value(1) - 2 = s(1)) Then Return DirectCast(kv.Key, W.TableCell)
            Next
            Return Nothing
        End Function

        ''' <summary>The paragraphs the range covers (for a position range: those it touches).</summary>
        Friend Function Paragraphs() As List(Of W.Paragraph)
            Select Case kind
                Case RangeKind.Positions
                    Dim l As Docx.Layout = Docx.Layout.Of(Doc.Body)
                    Return l.Spans.Where(Function(kv) TypeOf kv.Key Is W.Paragraph AndAlso kv.Value(0) < System.Math.Max(endPos, startPos + 1) AndAlso kv.Value(1) > startPos) _
                                  .OrderBy(Function(kv) kv.Value(0)).Select(Function(kv) DirectCast(kv.Key, W.Paragraph)).ToList()
                Case Else
                    Return Docx.OwnParagraphs(element)
            End Select
        End Function

        ''' <summary>Table rows the range covers or touches.</summary>
        Friend Function SelectedRows() As List(Of W.TableRow)
            Select Case kind
                Case RangeKind.Table : Return element.Elements(Of W.TableRow)().ToList()
                Case RangeKind.Row : Return New List(Of W.TableRow) From {DirectCast(element, W.TableRow)}
                Case RangeKind.Cell : Return New List(Of W.TableRow) From {DirectCast(element.Parent, W.TableRow)}
            End Select
            Dim l As Docx.Layout = Docx.Layout.Of(Doc.Body)
            Dim s As Integer() = Span()
            Return l.Spans.Where(Function(kv) TypeOf kv.Key Is W.TableRow AndAlso kv.Value(0) < System.Math.Max(s(1), s(0) + 1) AndAlso kv.Value(1) > s(0)) _
                          .OrderBy(Function(kv) kv.Value(0)).Select(Function(kv) DirectCast(kv.Key, W.TableRow)).ToList()
        End Function

        Public Sub [Select]()
            Doc.App.SetSelection(Me)
        End Sub

        Public ReadOnly Property Find As New Find(Me)

        ''' <summary>-1 (True) when all the text is bold, 0 otherwise; setting makes it bold or not.</summary>
        Public Property Bold As Integer
            Get
                ' Where bold is mixed, this stub gives 0, while Word reports wdUndefined
                ' (9999999). The check also covers every whole paragraph the range touches, not
                ' just the characters between Start and End.
                Return If(Paragraphs().SelectMany(Function(p) p.Descendants(Of W.Run)()).All(Function(r) r.RunProperties IsNot Nothing AndAlso r.RunProperties.Bold IsNot Nothing AndAlso (r.RunProperties.Bold.Val Is Nothing OrElse r.RunProperties.Bold.Val.Value)), -1, 0)
            End Get
            Set(value As Integer)
                SyncLock Doc.Sync
                    ' Bold is set on every paragraph the range touches. Word changes only the
                    ' characters of the range.
                    For Each p As W.Paragraph In Paragraphs()
                        Docx.SetBold(p, value <> 0)
                    Next
                End SyncLock
                Doc.Touch()
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(Me)
            End Get
        End Property
    End Class

    Public Class Font
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        Public Property Bold As Integer
            Get
                Return rng.Bold
            End Get
            Set(value As Integer)
                rng.Bold = value
            End Set
        End Property
    End Class

    Public Class ParagraphFormat
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        Public Property Alignment As WdParagraphAlignment
            Get
                ' Only the first paragraph is read. Where the paragraphs' alignments differ, Word
                ' gives wdUndefined instead.
                Dim p As W.Paragraph = rng.Paragraphs().FirstOrDefault()
                Dim j As W.Justification = p?.ParagraphProperties?.Justification
                If j Is Nothing OrElse j.Val Is Nothing Then Return WdParagraphAlignment.wdAlignParagraphLeft
                If j.Val.Value = W.JustificationValues.Center Then Return WdParagraphAlignment.wdAlignParagraphCenter
                If j.Val.Value = W.JustificationValues.Right OrElse j.Val.Value = W.JustificationValues.End Then Return WdParagraphAlignment.wdAlignParagraphRight
                If j.Val.Value = W.JustificationValues.Both Then Return WdParagraphAlignment.wdAlignParagraphJustify
                Return WdParagraphAlignment.wdAlignParagraphLeft
            End Get
            Set(value As WdParagraphAlignment)
                Dim v As W.JustificationValues = W.JustificationValues.Left
                Select Case value
                    Case WdParagraphAlignment.wdAlignParagraphCenter : v = W.JustificationValues.Center
                    Case WdParagraphAlignment.wdAlignParagraphRight : v = W.JustificationValues.Right
                    Case WdParagraphAlignment.wdAlignParagraphJustify : v = W.JustificationValues.Both
                End Select
                SyncLock rng.Doc.Sync
                    For Each p As W.Paragraph In rng.Paragraphs()
                        If p.ParagraphProperties Is Nothing Then p.PrependChild(New W.ParagraphProperties())
                        p.ParagraphProperties.Justification = New W.Justification With {.Val = v}
                    Next
                End SyncLock
                rng.Doc.Touch()
            End Set
        End Property
    End Class

    Public Class Replacement
        Public Property Text As String = ""
    End Class

    ''' <summary>Find and replace over the paragraphs of the range (the whole main text for Content), also where the
    ''' text is split over several runs. Like Word without MatchCase, letters match in any case.</summary>
    Public Class Find
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        Public Property Text As String = ""
        Public ReadOnly Property Replacement As New Replacement

        Public Function Execute(Optional FindText As Object = Nothing, Optional MatchCase As Object = Nothing, Optional MatchWholeWord As Object = Nothing,
                                Optional MatchWildcards As Object = Nothing, Optional MatchSoundsLike As Object = Nothing, Optional MatchAllWordForms As Object = Nothing,
                                Optional Forward As Object = Nothing, Optional Wrap As Object = Nothing, Optional Format As Object = Nothing,
                                Optional ReplaceWith As Object = Nothing, Optional Replace As Object = Nothing) As Boolean
            ' MatchWholeWord, MatchWildcards, MatchSoundsLike, MatchAllWordForms, Forward, Wrap
            ' and Format are ignored here, while Word applies them. A match also leaves this range
            ' where it was, whereas Word redefines a searched range onto the found text.
            If TypeOf FindText Is String Then Text = CStr(FindText)
            Dim exactCase As Boolean = MatchCase IsNot Nothing AndAlso Not TypeOf MatchCase Is System.Reflection.Missing AndAlso CBool(MatchCase)
            If TypeOf ReplaceWith Is String Then Replacement.Text = CStr(ReplaceWith)
            Dim mode As WdReplace = WdReplace.wdReplaceNone
            If Replace IsNot Nothing AndAlso Not TypeOf Replace Is System.Reflection.Missing Then mode = CType(CInt(Replace), WdReplace)
            If String.IsNullOrEmpty(Text) Then Return False
            Dim comparison As StringComparison = If(exactCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim found As Boolean = False
            SyncLock rng.Doc.Sync
                For Each p As W.Paragraph In rng.Paragraphs()
                    Dim from As Integer = 0
                    Do
                        Dim m As Docx.Match = Docx.FindIn(p, Text, from, comparison)
                        If m Is Nothing Then Exit Do
                        found = True
                        If mode = WdReplace.wdReplaceNone Then Return True
                        from = Docx.ReplaceAt(m, If(Replacement.Text, ""))
                        rng.Doc.Touch()
                        If mode = WdReplace.wdReplaceOne Then Return True
                    Loop
                Next
            End SyncLock
            Return found
        End Function
    End Class

End Namespace
