' Stand-in for the host program Microsoft Word (Microsoft.Office.Interop.Word), with only the
' members the project calls: Application, Documents, Document, Window, Selection and the print
' dialog. There is no Word here: a document is a .docx/.dotx package held in memory with
' DocumentFormat.OpenXml (see Range.vb, Table.vb and Docx.vb); Documents.Add/Open read the
' template or file, SaveAs2 writes a real .docx (also under a .doc name; .txt as plain text).
' ODT and PDF cannot be written here and raise an error. Printing and dialogs do nothing.
' Visible = True stands for showing the documents: one not saved since its last change is
' written to the temp folder as Document1.docx (or its own file name), so what the user would
' have seen exists as a file; no window stays open, so Visible reads False again.
Imports System.IO
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml.Packaging

Namespace Microsoft.Office.Interop.Word

    <ProgId("Word.Application")>
    Public Class Application
        Private _selection As Selection
        Friend ActiveDoc As Document

        Public Sub New()
            Documents = New Documents(Me)
        End Sub

        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Dialogs As New Dialogs
        Public Property DisplayAlerts As WdAlertLevel = WdAlertLevel.wdAlertsAll
        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateNormal

        ''' <summary>Word's old macro language; only FilePrintSetup is called, and there is no printer to set.</summary>
        Public ReadOnly Property WordBasic As Object = New WordBasic

        ''' <summary>The document opened or selected last (FormPrintFromTemplate fills the one FormTemplates hands over).</summary>
        Public ReadOnly Property ActiveDocument As Document
            Get
                If ActiveDoc Is Nothing Then Throw New COMException("This command is not available because no document is open.")
                Return ActiveDoc
            End Get
        End Property

        ''' <summary>What Range.Select or Table.Select chose last.</summary>
        Public ReadOnly Property Selection As Selection
            Get
                If _selection Is Nothing OrElse Not Documents.List.Contains(_selection.Range.Doc) Then
                    If ActiveDoc Is Nothing Then Throw New COMException("This command is not available because no document is open.")
                    _selection = New Selection(New Range(ActiveDoc, 0, 0))
                End If
                Return _selection
            End Get
        End Property

        Friend Sub SetSelection(r As Range)
            _selection = New Selection(r)
            ActiveDoc = r.Doc
        End Sub

        ''' <summary>Setting True "shows" the documents: those not saved since their last change are written to the temp
        ''' folder. No window stays open for the user to close, so it reads False again (code waiting for the user goes on).</summary>
        Public Property Visible As Boolean
            Get
                Return False
            End Get
            Set(value As Boolean)
                If value Then
                    For Each d As Document In Documents.List.ToArray()
                        If Not d.Saved Then d.WriteTo(Path.Combine(Path.GetTempPath(), d.ShownFileName()), WdSaveFormat.wdFormatDocumentDefault)
                    Next
                End If
            End Set
        End Property

        Public Sub Activate()
        End Sub

        Public Sub Quit(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
            For Each d As Document In Documents.List.ToArray()
                d.Close(SaveChanges)
            Next
        End Sub
    End Class

    Public Class WordBasic
        Public Sub FilePrintSetup(Optional Printer As Object = Nothing, Optional DoNotSetAsSysDefault As Object = Nothing)
        End Sub
    End Class

    Public Class Dialogs
        Default Public ReadOnly Property Item(Index As WdWordDialog) As Dialog
            Get
                Return New Dialog
            End Get
        End Property
    End Class

    ''' <summary>A built-in dialog. There is no Word to show it, so Show does nothing and answers 0 (cancelled).</summary>
    Public Class Dialog
        Public Property NumCopies As Integer = 1

        Public Function Show(Optional TimeOut As Object = Nothing) As Integer
            Return 0
        End Function
    End Class

    Public Class Window
        Public Property Hwnd As Integer
    End Class

    Public Class Documents
        Private ReadOnly app As Application
        Friend ReadOnly List As New List(Of Document)
        Private Shared counter As Integer

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        ''' <summary>A new document (Document1, Document2...), empty or made from the template file given (.dotx, .docx...).</summary>
        Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing, Optional DocumentType As Object = Nothing, Optional Visible As Object = Nothing) As Document
            Dim name As String = "Document" & Threading.Interlocked.Increment(counter)
            Dim d As Document
            If TypeOf Template Is String AndAlso CStr(Template) <> "" Then
                d = New Document(app, name, Docx.LoadCopy(Docx.LocalPath(CStr(Template))), True)
            Else
                d = New Document(app, name, Docx.NewPackage(), True)
            End If
            Register(d)
            Return d
        End Function

        ''' <summary>Opens a .docx/.docm/.dotx file (the LibreOffice stand-in loads documents this way).</summary>
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional AddToRecentFiles As Object = Nothing) As Document
            Dim file As String = Docx.LocalPath(CStr(FileName))
            Dim d As New Document(app, Path.GetFileName(file), Docx.LoadCopy(file), False)
            d.FullName = Path.GetFullPath(file)
            d.Saved = True
            Register(d)
            Return d
        End Function

        Private Sub Register(d As Document)
            List.Add(d)
            app.ActiveDoc = d
        End Sub

    End Class

    Public Class Document
        Friend ReadOnly App As Application
        Friend ReadOnly Package As WordprocessingDocument
        Private ReadOnly stream As MemoryStream
        ' Parallel.ForEach in the callers touches one document from several threads.
        Friend ReadOnly Sync As New Object

        ''' <summary>fromTemplate: a new document made from it (a template becomes a document), as Documents.Add does.</summary>
        Friend Sub New(app As Application, name As String, content As MemoryStream, fromTemplate As Boolean)
            Me.App = app
            Me.Name = name
            stream = content
            Package = WordprocessingDocument.Open(content, True)
            If fromTemplate AndAlso Package.DocumentType <> DocumentFormat.OpenXml.WordprocessingDocumentType.Document AndAlso
               Package.DocumentType <> DocumentFormat.OpenXml.WordprocessingDocumentType.MacroEnabledDocument Then
                Package.ChangeDocumentType(DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            End If
            Tables = New Tables(Me)
        End Sub

        Friend ReadOnly Property Body As DocumentFormat.OpenXml.Wordprocessing.Body
            Get
                Return Package.MainDocumentPart.Document.Body
            End Get
        End Property

        Friend Sub Touch()
            Saved = False
        End Sub

        Friend Name As String
        Friend FullName As String = ""
        Friend Saved As Boolean
        Public ReadOnly Property ActiveWindow As New Window
        Public ReadOnly Property Tables As Tables

        ''' <summary>The whole main text.</summary>
        Public ReadOnly Property Content As Range
            Get
                Return New Range(Me, RangeKind.Content, Body)
            End Get
        End Property

        ''' <summary>Characters Start to End of the main text as Content.Text counts them.</summary>
        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            Dim s As Integer = If(Start Is Nothing OrElse TypeOf Start Is System.Reflection.Missing, 0, CInt(Start))
            Dim e As Integer = If([End] Is Nothing OrElse TypeOf [End] Is System.Reflection.Missing, Content.End, CInt([End]))
            Return New Range(Me, s, e)
        End Function

        ''' <summary>Printing: there is no Word here, nothing is printed.</summary>
        Public Sub PrintOut(Optional Background As Object = Nothing, Optional Append As Object = Nothing, Optional Range As Object = Nothing,
                            Optional OutputFileName As Object = Nothing, Optional From As Object = Nothing, Optional [To] As Object = Nothing,
                            Optional Item As Object = Nothing, Optional Copies As Object = Nothing, Optional Pages As Object = Nothing,
                            Optional PageType As Object = Nothing, Optional PrintToFile As Object = Nothing, Optional Collate As Object = Nothing)
        End Sub

        ''' <summary>Closes the document; with SaveChanges True one that has a file is saved first.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso Not TypeOf SaveChanges Is System.Reflection.Missing AndAlso CBool(SaveChanges) AndAlso FullName <> "" AndAlso Not Saved Then Save()
            App.Documents.List.Remove(Me)
            If App.ActiveDoc Is Me Then App.ActiveDoc = App.Documents.List.LastOrDefault()
            Package.Dispose()
        End Sub

        Friend Sub Save()
            If FullName = "" Then Throw New COMException("The document has no file yet; use SaveAs2.")
            WriteTo(FullName, Docx.FormatOf(FullName, Nothing))
            Saved = True
        End Sub

        ''' <summary>Writes the document: .docx (also for .doc, .docm, .dotx names), .txt as plain text; PDF and ODT raise an error.</summary>
        Public Sub SaveAs2(Optional FileName As Object = Nothing, Optional FileFormat As Object = Nothing, Optional LockComments As Object = Nothing,
                           Optional Password As Object = Nothing, Optional AddToRecentFiles As Object = Nothing, Optional WritePassword As Object = Nothing,
                           Optional ReadOnlyRecommended As Object = Nothing, Optional EmbedTrueTypeFonts As Object = Nothing,
                           Optional SaveNativePictureFormat As Object = Nothing, Optional SaveFormsData As Object = Nothing,
                           Optional SaveAsAOCELetter As Object = Nothing, Optional Encoding As Object = Nothing)
            Dim file As String = If(TypeOf FileName Is String AndAlso CStr(FileName) <> "", Docx.LocalPath(CStr(FileName)),
                                    Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Name & ".docx"))
            WriteTo(file, Docx.FormatOf(file, FileFormat))
            FullName = Path.GetFullPath(file)
            Name = Path.GetFileName(file)
            Saved = True
        End Sub

        Friend Sub WriteTo(file As String, format As WdSaveFormat)
            SyncLock Sync
                Docx.Write(Package, file, format, Content.Text)
            End SyncLock
        End Sub

        Friend Function ShownFileName() As String
            If Path.HasExtension(Name) Then Return Name
            Return Name & ".docx"
        End Function
    End Class

    ''' <summary>What was selected last: its rows and adding rows below them.</summary>
    Public Class Selection
        Friend ReadOnly Range As Range

        Friend Sub New(r As Range)
            Range = r
        End Sub

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Range.Doc, Nothing, Function() Range.SelectedRows())
            End Get
        End Property

        ''' <summary>Adds NumRows empty rows (formatted like it) below the last selected table row.</summary>
        Public Sub InsertRowsBelow(Optional NumRows As Object = Nothing)
            Dim n As Integer = If(NumRows Is Nothing OrElse TypeOf NumRows Is System.Reflection.Missing, 1, CInt(NumRows))
            Dim rows As List(Of DocumentFormat.OpenXml.Wordprocessing.TableRow) = Range.SelectedRows()
            If rows.Count = 0 Then Throw New COMException("This command is not available because the selection is not in a table.")
            Dim last As DocumentFormat.OpenXml.Wordprocessing.TableRow = rows(rows.Count - 1)
            SyncLock Range.Doc.Sync
                For i As Integer = 1 To n
                    last.InsertAfterSelf(Docx.EmptyCopy(last))
                Next
            End SyncLock
            Range.Doc.Touch()
        End Sub
    End Class

End Namespace
