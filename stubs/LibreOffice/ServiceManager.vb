' Stand-in for the host program LibreOffice, reached by CreateObject("com.sun.star.ServiceManager")
' (its automation bridge), with only the members the project calls on it and on what it hands
' out: PropertyValue and Size structs, the Desktop that loads a text document, the document's
' find/replace, find-first/next, current controller, frame and selection, the dispatcher's
' ".uno:Paste" (the clipboard's picture or text put over the selection), storeToURL, print and
' close. There is no LibreOffice here: a document is a .docx held by the Word stand-in; ODT and
' PDF cannot be written and raise an error; print does nothing.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Word = Microsoft.Office.Interop.Word

Namespace com.sun.star

    <ProgId("com.sun.star.ServiceManager")>
    Public Class ServiceManager

        ''' <summary>An empty struct of the UNO type named.</summary>
        Public Function Bridge_GetStruct(name As String) As Object
            Select Case name
                Case "com.sun.star.beans.PropertyValue" : Return New PropertyValue
                Case "com.sun.star.awt.Size" : Return New Size
            End Select
            Throw New COMException("Unknown struct " & name)
        End Function

        Public Function createInstance(name As String) As Object
            Select Case name
                Case "com.sun.star.frame.DispatchHelper" : Return New DispatchHelper
                Case "com.sun.star.frame.Desktop" : Return New Desktop
            End Select
            Throw New COMException("Unknown service " & name)
        End Function
    End Class

    Public Class PropertyValue
        Public Property Name As String = ""
        Public Property Value As Object
    End Class

    ''' <summary>A size in 1/100 mm.</summary>
    Public Class Size
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

    Public Class Desktop
        ''' <summary>Opens a Writer document (.docx/.docm; a template .dotx as a new document); "private:factory/swriter" gives an empty one.</summary>
        Public Function loadComponentFromURL(URL As String, TargetFrameName As String, SearchFlags As Integer, Arguments As Object) As TextDocument
            ' The target frame, search flags and arguments such as Hidden are ignored here, while
            ' LibreOffice uses them to choose the frame and how the file is loaded.
            Dim app As New Word.Application
            If URL.StartsWith("private:factory", StringComparison.OrdinalIgnoreCase) Then Return New TextDocument(app.Documents.Add())
            Dim file As String = UnoUrl.ToPath(URL)
            If Path.GetExtension(file).StartsWith(".dot", StringComparison.OrdinalIgnoreCase) Then Return New TextDocument(app.Documents.Add(file))
            Return New TextDocument(app.Documents.Open(file))
        End Function
    End Class

    Friend Module UnoUrl
        ''' <summary>file:///home/a/b.docx, file:////home/a/b.docx and file:///C:/a/b.docx as paths.</summary>
        Public Function ToPath(u As String) As String
            Dim s As String = u
            If s.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then
                s = Uri.UnescapeDataString(s.Substring(5)).TrimStart("/"c)
                If Not (s.Length >= 2 AndAlso s(1) = ":"c) Then s = "/" & s
            End If
            Return Word.Docx.LocalPath(s)
        End Function

        Public Function Argument(args As Object, name As String) As Object
            Dim list As Object() = TryCast(args, Object())
            If list Is Nothing Then Return Nothing
            For Each a As Object In list
                Dim p As PropertyValue = TryCast(a, PropertyValue)
                If p IsNot Nothing AndAlso p.Name = name Then Return p.Value
            Next
            Return Nothing
        End Function
    End Module

    Public Class ReplaceDescriptor
        Public Property SearchString As String = ""
        Public Property ReplaceString As Object = ""
        Public Property SearchCaseSensitive As Boolean
    End Class

    ''' <summary>Text found by findFirst / findNext.</summary>
    Public Class TextRange
        Friend Paragraph As DocumentFormat.OpenXml.Wordprocessing.Paragraph
        Friend Index, Length As Integer
        Friend Search As String
        Friend Replaced As Boolean

        ''' <summary>Selected text that nothing was pasted over has no size to set; nothing is done.</summary>
        Public Sub setSize(size As Size)
        End Sub
    End Class

    Public Class TextDocument
        Friend ReadOnly Doc As Word.Document
        Private ReadOnly controller As Controller

        Friend Sub New(doc As Word.Document)
            Me.Doc = doc
            controller = New Controller(Me)
        End Sub

        Public Function createReplaceDescriptor() As ReplaceDescriptor
            Return New ReplaceDescriptor
        End Function

        Private Function Comparison(d As ReplaceDescriptor) As StringComparison
            Return If(d.SearchCaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>How many times the search string is found.</summary>
        Public Function findAll(desc As ReplaceDescriptor) As Object
            ' findAll gives a count here, while in LibreOffice it gives an index access holding
            ' each found text range.
            Dim n As Integer = 0
            If desc.SearchString = "" Then Return n
            For Each p In Word.Docx.OwnParagraphs(Doc.Body)
                Dim from As Integer = 0
                Do
                    Dim m As Word.Docx.Match = Word.Docx.FindIn(p, desc.SearchString, from, Comparison(desc))
                    If m Is Nothing Then Exit Do
                    n += 1
                    from = m.Index + m.Length
                Loop
            Next
            Return n
        End Function

        ''' <summary>Replaces every occurrence; answers how many.</summary>
        Public Function replaceAll(desc As ReplaceDescriptor) As Integer
            Dim n As Integer = 0
            If desc.SearchString = "" Then Return n
            Dim replacement As String = If(desc.ReplaceString Is Nothing, "", CStr(desc.ReplaceString))
            For Each p In Word.Docx.OwnParagraphs(Doc.Body)
                Dim from As Integer = 0
                Do
                    Dim m As Word.Docx.Match = Word.Docx.FindIn(p, desc.SearchString, from, Comparison(desc))
                    If m Is Nothing Then Exit Do
                    from = Word.Docx.ReplaceAt(m, replacement)
                    n += 1
                Loop
            Next
            If n > 0 Then Doc.Touch()
            Return n
        End Function

        Public Function findFirst(desc As ReplaceDescriptor) As Object
            Return FindFrom(Nothing, desc)
        End Function

        Public Function findNext(start As Object, desc As ReplaceDescriptor) As Object
            Return FindFrom(TryCast(start, TextRange), desc)
        End Function

        Private Function FindFrom(after As TextRange, desc As ReplaceDescriptor) As TextRange
            If desc.SearchString = "" Then Return Nothing
            Dim paragraphs As List(Of DocumentFormat.OpenXml.Wordprocessing.Paragraph) = Word.Docx.OwnParagraphs(Doc.Body)
            Dim first As Integer = 0, from As Integer = 0
            If after IsNot Nothing Then
                first = Math.Max(0, paragraphs.IndexOf(after.Paragraph))
                from = If(after.Replaced, after.Index, after.Index + after.Length)
            End If
            For i As Integer = first To paragraphs.Count - 1
                Dim m As Word.Docx.Match = Word.Docx.FindIn(paragraphs(i), desc.SearchString, If(i = first, from, 0), Comparison(desc))
                If m IsNot Nothing Then Return New TextRange With {.Paragraph = paragraphs(i), .Index = m.Index, .Length = m.Length, .Search = desc.SearchString}
            Next
            Return Nothing
        End Function

        Public Function getCurrentController() As Controller
            Return controller
        End Function

        Public ReadOnly Property CurrentController As Controller
            Get
                Return controller
            End Get
        End Property

        Public Function getText() As TextObject
            Return New TextObject(Me)
        End Function

        Public ReadOnly Property Text As TextObject
            Get
                Return New TextObject(Me)
            End Get
        End Property

        ''' <summary>Writes a copy (.docx, also for .doc; FilterName "MS Word 2007 XML" / "MS Word 97"); ODT and PDF are not possible here.</summary>
        Public Sub storeToURL(URL As String, Arguments As Object)
            Dim file As String = UnoUrl.ToPath(URL)
            Dim filter As String = CStr(If(UnoUrl.Argument(Arguments, "FilterName"), ""))
            Dim format As Word.WdSaveFormat = Word.Docx.FormatOf(file, Nothing)
            If filter.Contains("pdf") Then format = Word.WdSaveFormat.wdFormatPDF
            If filter = "writer8" Then format = Word.WdSaveFormat.wdFormatOpenDocumentText
            If filter.StartsWith("MS Word") Then format = Word.WdSaveFormat.wdFormatDocumentDefault
            Doc.WriteTo(file, format)
        End Sub

        ''' <summary>Printing: there is no LibreOffice here, nothing is printed.</summary>
        Public Sub print(Optional Arguments As Object = Nothing)
        End Sub

        Public Sub close(Optional DeliverOwnership As Object = Nothing)
            Doc.Close(False)
        End Sub
    End Class

    Public Class TextObject
        Private ReadOnly owner As TextDocument

        Friend Sub New(owner As TextDocument)
            Me.owner = owner
        End Sub

        ''' <summary>The whole text, paragraphs ending with a line feed as LibreOffice gives it.</summary>
        Public Function getString() As String
            Return String.Join(vbLf, Word.Docx.OwnParagraphs(owner.Doc.Body).Select(Function(p) Word.Docx.ParagraphText(p)))
        End Function

        Public Function createTextCursor() As TextCursor
            Return New TextCursor
        End Function
    End Class

    Public Class TextCursor
        Public Function gotoStart(expand As Boolean) As Boolean
            ' Nothing moves in this stub and True always comes back, while in LibreOffice
            ' gotoStart moves the cursor to the start of the text, extending the selection when
            ' expand is True.
            Return True
        End Function
    End Class

    Public Class Controller
        Private ReadOnly owner As TextDocument
        Private ReadOnly theFrame As Frame
        Friend Selected As Object

        Friend Sub New(owner As TextDocument)
            Me.owner = owner
            theFrame = New Frame(Me)
        End Sub

        Friend ReadOnly Property Document As TextDocument
            Get
                Return owner
            End Get
        End Property

        Public Function getFrame() As Frame
            Return theFrame
        End Function

        Public ReadOnly Property Frame As Frame
            Get
                Return theFrame
            End Get
        End Property

        Public Function [select](selection As Object) As Boolean
            ' The object is only remembered for a later paste here, while LibreOffice also shows
            ' it as the selection in the view.
            Selected = selection
            Return True
        End Function

        Public Function getSelection() As Object
            Return Selected
        End Function

        ''' <summary>The visible cursor; it is never in a table here, so TextTable is Nothing.</summary>
        Public ReadOnly Property ViewCursor As New ViewCursor
    End Class

    Public Class ViewCursor
        Public ReadOnly Property TextTable As Object = Nothing
    End Class

    Public Class Frame
        Friend ReadOnly Controller As Controller

        Friend Sub New(controller As Controller)
            Me.Controller = controller
        End Sub

        Public Function getName() As String
            Return "_default"
        End Function

        Public ReadOnly Property ContainerWindow As New ContainerWindow
    End Class

    Public Class ContainerWindow
        ''' <summary>
        ''' Setting Visible only stores the value here, while in LibreOffice it shows or hides the
        ''' window.
        ''' </summary>
        Public Property Visible As Boolean

        ''' <summary>
        ''' Empty here, while in LibreOffice toFront brings the window in front of other windows.
        ''' </summary>
        Public Sub toFront()
        End Sub
    End Class

    ''' <summary>A picture pasted into the document.</summary>
    Public Class GraphicShape
        Friend Drawing As DocumentFormat.OpenXml.Wordprocessing.Drawing

        Public Sub setSize(size As Size)
            Word.Docx.SetPictureSize(Drawing, CLng(size.Width) * 360L, CLng(size.Height) * 360L)
        End Sub
    End Class

    Public Class DispatchHelper
        ''' <summary>Only ".uno:Paste": the clipboard's picture (or text) takes the place of the selected text.</summary>
        Public Function executeDispatch(DispatchProvider As Object, URL As String, TargetFrameName As String, SearchFlags As Integer, Arguments As Object) As Object
            If URL <> ".uno:Paste" Then Return Nothing
            Dim controller As Controller = DirectCast(DispatchProvider, Frame).Controller
            Dim found As TextRange = TryCast(controller.Selected, TextRange)
            If found Is Nothing OrElse found.Replaced Then Return Nothing
            Dim doc As Word.Document = controller.Document.Doc
            Dim m As Word.Docx.Match = Word.Docx.FindIn(found.Paragraph, found.Search, found.Index, StringComparison.OrdinalIgnoreCase)
            ' Nothing is pasted here if the found text is no longer at its index or was already
            ' pasted over (checked above), while LibreOffice pastes over whatever is selected.
            If m Is Nothing OrElse m.Index <> found.Index Then Return Nothing
            ' Mono's clipboard answers ContainsImage but gives no image back (checked), so there only text can be pasted.
            Dim img As Image = If(Clipboard.ContainsImage(), Clipboard.GetImage(), Nothing)
            If img IsNot Nothing Then
                Using ms As New MemoryStream()
                    img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Dim dpiX As Single = If(img.HorizontalResolution > 0, img.HorizontalResolution, 96.0F)
                    Dim dpiY As Single = If(img.VerticalResolution > 0, img.VerticalResolution, 96.0F)
                    controller.Selected = New GraphicShape With {
                        .Drawing = Word.Docx.InsertPicture(doc.Package.MainDocumentPart, m, ms.ToArray(), CLng(img.Width * 914400L / dpiX), CLng(img.Height * 914400L / dpiY))}
                End Using
                img.Dispose()
            ElseIf Clipboard.ContainsText() Then
                Word.Docx.ReplaceAt(m, Clipboard.GetText())
            Else
                Return Nothing
            End If
            found.Replaced = True
            doc.Touch()
            Return True
        End Function
    End Class

End Namespace
