Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports JalbeRa.MySQL
Imports JalbeRa.Core
Imports RenraRel
Imports MySql.Data.MySqlClient
Imports GarveDex

Partial Public Class frmBuilding
    Inherits ValsaTix.frmAny

    ''' <summary>
    ''' Root of an in-memory tree: each Projektas holds Samata items, each Samata holds Skyrius
    ''' items, each Skyrius holds Darbas items, and each Darbas holds Medziagos items, all through
    ''' public fields that other parts of the form fill in.
    ''' </summary>
    Private Class Projektas
        Public Samatos As New List(Of Samata)
        Public pavadinimas As String = ""
        ''' <summary>
        ''' Assigning Nothing to an Integer gives 0, so a fresh Projektas and one after Clear both
        ''' have id 0, while the lower levels start id at -1.
        ''' </summary>
        Public id As Integer = Nothing
        Public klientas As String = ""

        ''' <summary>
        ''' Clear assigns a new empty list instead of emptying the old one, so any code still
        ''' holding the previous Samatos list keeps its items.
        ''' </summary>
        Public Sub Clear()
            Samatos = New List(Of Samata)
            pavadinimas = ""
            id = 0
            klientas = ""
        End Sub
    End Class

    Private Class Samata
        Public skyriai As New List(Of Skyrius)
        Public pavadinimas As String = ""
        ''' <summary>
        ''' id and index begin at -1, both here and after Clear, and every Decimal set to Nothing
        ''' holds 0.
        ''' </summary>
        Public id As Integer = -1
        Public index As Integer = -1
        Public kaina As Decimal = Nothing
        Public sKaina As Decimal = Nothing
        Public tKaina As Decimal = Nothing
        Public MenKaina As Decimal = Nothing
        Public MenKainaBePrisk As Decimal = Nothing
        Public savikaina As Decimal = Nothing
        ''' <summary>
        ''' The three multipliers start at 1 and Clear restores 1, making them the only numeric
        ''' fields in these classes that are not reset to 0 or -1.
        ''' </summary>
        Public darbDaugiklis As Decimal = 1
        Public medzDaugiklis As Decimal = 1
        Public MechDaugiklis As Decimal = 1
        Public Mech As Decimal = Nothing
        Public Darb As Decimal = Nothing
        Public Medz As Decimal = Nothing

        Public Sub Clear()
            skyriai = New List(Of Skyrius)
            pavadinimas = ""
            id = -1
            index = -1
            kaina = Nothing
            sKaina = Nothing
            tKaina = Nothing
            MenKaina = Nothing
            MenKainaBePrisk = Nothing
            savikaina = Nothing
            darbDaugiklis = 1
            medzDaugiklis = 1
            MechDaugiklis = 1
            Mech = Nothing
            Darb = Nothing
            Medz = Nothing
        End Sub
    End Class

    Private Class Skyrius
        Public darbai As New List(Of Darbas)
        Public pavadinimas As String = ""
        Public id As Integer = -1
        Public index As Integer = -1
        Public kaina As Decimal = Nothing
        Public sKaina As Decimal = Nothing
        Public tKaina As Decimal = Nothing
        Public MenKaina As Decimal = Nothing
        Public MenKainaBePrisk As Decimal = Nothing
        Public savikaina As Decimal = Nothing
        Public Mech As Decimal = Nothing
        Public Darb As Decimal = Nothing
        Public Medz As Decimal = Nothing

        ''' <summary>
        ''' Resets every field of the section, including its list of Darbas, to the same values the
        ''' field initializers give.
        ''' </summary>
        Public Sub Clear()
            darbai = New List(Of Darbas)
            pavadinimas = ""
            id = -1
            index = -1
            kaina = Nothing
            sKaina = Nothing
            tKaina = Nothing
            savikaina = Nothing
            MenKaina = Nothing
            Mech = Nothing
            Darb = Nothing
            Medz = Nothing
            MenKainaBePrisk = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Members take the implicit values 0, 1 and 2 in this order, so Darbas is the default value 0.
    ''' </summary>
    Private Enum MedziagosTipas
        Darbas
        Mechanizmas
        Medziaga
    End Enum

    Private Class Medziagos
        Public pavadinimas As String = ""
        Public f2 As String = ""
        Public gaminioKodas As String = ""
        Public vnt As String = ""
        Public kiekis As Decimal = Nothing
        Public kaina As Decimal = Nothing
        Public kainaBePrisk As Decimal = Nothing
        Public vnt_kaina As Decimal = Nothing
        Public vnt_kainaBePrisk As Decimal = Nothing
        Public tarpineKaina As Decimal = Nothing
        Public darboKaina As Decimal = Nothing
        Public saviKaina As Decimal = Nothing
        Public tid As Integer = -1
        Public index As Integer = -1
        ''' <summary>
        ''' New and cleared items count as Darbas until code sets another kind.
        ''' </summary>
        Public tipas As MedziagosTipas = MedziagosTipas.Darbas

        Public Sub Clear()
            pavadinimas = ""
            f2 = ""
            gaminioKodas = ""
            vnt = ""
            kiekis = Nothing
            kaina = Nothing
            kainaBePrisk = Nothing
            vnt_kainaBePrisk = Nothing
            vnt_kaina = Nothing
            tarpineKaina = Nothing
            darboKaina = Nothing
            saviKaina = Nothing
            tid = -1
            tipas = MedziagosTipas.Darbas
            index = -1
        End Sub
    End Class

    Private Class Darbas
        Public pavadinimas As String = ""
        Public f1 As String = ""
        Public f2 As String = ""
        Public gaminioKodas As String = ""
        Public vnt As String = ""
        Public kiekis As Decimal = Nothing
        Public visas_kiekis As Decimal = Nothing
        Public vnt_kaina As Decimal = Nothing
        Public vnt_kainaBePrisk As Decimal = Nothing
        Public kaina As Decimal = Nothing
        Public sKaina As Decimal = Nothing
        Public tKaina As Decimal = Nothing
        Public darboKaina As Decimal = Nothing
        Public MenKaina As Decimal = Nothing
        Public MenKainaBePrisk As Decimal = Nothing
        Public tarpineKaina As Decimal = Nothing
        Public saviKaina As Decimal = Nothing
        Public Mech As Decimal = Nothing
        Public Darb As Decimal = Nothing
        Public Medz As Decimal = Nothing
        ''' <summary>
        ''' pradzia and pabaiga take the clock time when the object is built, and Clear sets them to
        ''' the time of the Clear call rather than back to the creation time.
        ''' </summary>
        Public pradzia As Date = Now
        Public pabaiga As Date = Now
        Public tid As Integer = -1
        Public planas As Decimal = Nothing
        Public faktas As Decimal = Nothing
        Public atlikta As Decimal = Nothing
        Public mDarbuProc As Decimal = Nothing
        Public mMedziaguProc As Decimal = Nothing
        Public mMechanizmuProc As Decimal = Nothing
        Public index As Integer = -1
        Public medziagos As New List(Of Medziagos)

        ''' <summary>
        ''' Clear replaces medziagos with a new list, so Medziagos objects referenced elsewhere are
        ''' left as they were.
        ''' </summary>
        Public Sub Clear()
            pavadinimas = ""
            f1 = ""
            f2 = ""
            gaminioKodas = ""
            vnt = ""
            kiekis = Nothing
            visas_kiekis = Nothing
            vnt_kaina = Nothing
            vnt_kainaBePrisk = Nothing
            kaina = Nothing
            sKaina = Nothing
            tKaina = Nothing
            darboKaina = Nothing
            MenKaina = Nothing
            tarpineKaina = Nothing
            saviKaina = Nothing
            Mech = Nothing
            Darb = Nothing
            Medz = Nothing
            pradzia = Now
            pabaiga = Now
            tid = -1
            planas = Nothing
            faktas = Nothing
            atlikta = Nothing
            mDarbuProc = Nothing
            mMedziaguProc = Nothing
            mMechanizmuProc = Nothing
            index = -1
            MenKainaBePrisk = Nothing
            medziagos = New List(Of Medziagos)
        End Sub
    End Class

    ''' <summary>
    ''' Restores DataGridView1 column widths from a stored string of name=width pairs separated by
    ''' semicolons, and falls back to automatic sizing when nothing is stored.
    ''' </summary>
    Private Sub LoadLangWidth()
        Try
            Dim dLang As New Dictionary(Of String, Integer)
            ' With no columns there is nothing to size, so the method returns before reading the
            ' stored value.
            If DataGridView1.ColumnCount = 0 Then Exit Sub
            Dim sRegValue As String = FromReg()
            ' In VB, comparing a String with Nothing also matches an empty string, so both cases
            ' lead to AutoResizeColumns.
            If sRegValue <> Nothing Then
                Dim samatos() As String = sRegValue.Split(";")
                Dim i As Integer = 0
                ' For "colA=120;colB=80" the loop maps colA to 120 and colB to 80; a repeated name
                ' keeps the width from its last pair, and the text width is converted to Integer
                ' when stored.
                While (i < samatos.Length)
                    Dim samata As String = samatos(i)
                    ' An entry without "=" or with a non-numeric width throws here or on storing;
                    ' the catch reports it and no widths are applied, because columns are sized
                    ' only after the whole string has been parsed.
                    Dim samata_data() As String = samata.Split("=")
                    If dLang.ContainsKey(samata_data(0)) Then
                        dLang(samata_data(0)) = samata_data(1)
                    Else
                        dLang.Add(samata_data(0), samata_data(1))
                    End If
                    i += 1
                End While
                ' Columns not named in the stored string keep their current width.
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    If dLang.ContainsKey(column.Name) Then
                        column.Width = dLang(column.Name)
                    End If
                Next column
            Else
                DataGridView1.AutoResizeColumns()
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "LoadLangWidth")
        End Try
    End Sub

    Private Sub Form_Close(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The shared cnMain connection is closed before SaveLangWidth runs; if closing throws,
            ' the catch reports it and the widths are not saved.
            Dim conn As MySqlConnection = cnMain.Connection
            If conn.State = ConnectionState.Open Then conn.Close()
            SaveLangWidth()
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "Form_Close")
        End Try
    End Sub

End Class
