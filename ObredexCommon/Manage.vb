Imports System.Data.SqlClient
Imports ObredexCommon.Obredex.Data.Eta.Models.ModelCariGrup
Imports ObredexCommon.Obredex.Data.Eta.Models.ModelStokGrup

Namespace Obredex.Data.Eta.Manage
    ''' <summary>Writes model rows through the caller's command, so inside the caller's
    ''' transaction. The table is the model's class name in the given database; its columns are the
    ''' model's plain properties, each sent as a parameter. A failure throws to the caller.</summary>
    Public MustInherit Class ManageBase
        Protected ReadOnly Command As SqlCommand
        Protected ReadOnly Database As String

        Protected Sub New(command As SqlCommand, database As String)
            Me.Command = command
            Me.Database = database
        End Sub

        Protected Sub Ekle(model As Object)
            Dim columns = model.GetType().GetProperties().Where(Function(p) Not p.PropertyType.IsGenericType).ToList()
            Command.Parameters.Clear()
            For Each p In columns
                Command.Parameters.AddWithValue("@" & p.Name, If(p.GetValue(model), DBNull.Value))
            Next
            Command.CommandText = "INSERT INTO [" & Database.Replace("]", "]]") & "]..[" & model.GetType().Name & "] (" &
                String.Join(",", columns.Select(Function(p) p.Name)) & ") VALUES (" & String.Join(",", columns.Select(Function(p) "@" & p.Name)) & ")"
            Command.ExecuteNonQuery()
        End Sub
    End Class

    Public Class ManageStok
        Inherits ManageBase

        Public Sub New(command As SqlCommand, database As String, sirket As String)
            MyBase.New(command, database)
        End Sub

        ''' <summary>Inserts each card, then its barcodes and prices (either list may be Nothing).</summary>
        Public Sub CreateStok(stoklar As List(Of STKKART))
            For Each stok In stoklar
                Ekle(stok)
                For Each barkod In If(stok.LISTSTKBARKOD, New List(Of STKBARKOD))
                    Ekle(barkod)
                Next
                For Each fiyat In If(stok.LISTSTKFIYAT, New List(Of STKFIYAT))
                    Ekle(fiyat)
                Next
            Next
        End Sub
    End Class

    Public Class ManageCari
        Inherits ManageBase

        Public Sub New(command As SqlCommand, database As String, sirket As String)
            MyBase.New(command, database)
        End Sub

        ''' <summary>Inserts each account and its addresses.</summary>
        Public Sub InsertCari(cariler As List(Of CARKART))
            For Each cari In cariler
                Ekle(cari)
                For Each adres In If(cari.LISTADRESLER, New List(Of ADRESLER))
                    Ekle(adres)
                Next
            Next
        End Sub
    End Class
End Namespace
