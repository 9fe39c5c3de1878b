Namespace Obredex.Data.Eta.Models.ModelStokGrup
    ''' <summary>A target stock card, with its barcodes and prices.</summary>
    Public Class STKKART
        ''' <summary>
        ''' ManageBase.Ekle turns each non-list property of these classes into a column of the same
        ''' name, in a table named after the class. Adding or renaming a property therefore changes
        ''' the INSERT, and an unset string is sent as NULL.
        ''' </summary>
        Public Property STKKOD As String
        Public Property STKCINSI As String
        Public Property STKBIRIM As String
        Public Property STKBIRIM2 As String
        Public Property STKOZKOD1 As String
        Public Property STKOZKOD2 As String
        Public Property STKOZKOD3 As String
        Public Property STKOZKOD4 As String
        Public Property STKOZKOD5 As String
        ''' <summary>
        ''' Integer can't be Nothing, so an unset STKGENKDVNO is inserted as 0, not NULL; the same
        ''' holds for every Integer and Decimal property below.
        ''' </summary>
        Public Property STKGENKDVNO As Integer
        ''' <summary>
        ''' Generic lists are left out of the card's own INSERT by Ekle's filter.
        ''' ManageStok.CreateStok writes their items as separate rows right after the card.
        ''' </summary>
        Public Property LISTSTKBARKOD As List(Of STKBARKOD)
        Public Property LISTSTKFIYAT As List(Of STKFIYAT)
    End Class

    Public Class STKBARKOD
        Public Property STKBARKOD As String
        Public Property STKBARSTKKOD As String
    End Class

    Public Class STKFIYAT
        Public Property STKFIYSTKKOD As String
        Public Property STKFIYTUTAR As Decimal
        Public Property STKFIYNO As Integer
        Public Property STKFIYITEMNO As Integer
    End Class
End Namespace

Namespace Obredex.Data.Eta.Models.ModelCariGrup
    ''' <summary>A target account card, with its addresses.</summary>
    Public Class CARKART
        Public Property CARKOD As String
        Public Property CARUNVAN As String
        Public Property CAROZKOD1 As String
        Public Property CAROZKOD2 As String
        Public Property CAROZKOD3 As String
        Public Property CAROZKOD4 As String
        Public Property CAROZKOD5 As String
        Public Property CARDOVKOD1 As String
        Public Property CARDOVTUR1 As String
        Public Property CARVERDAIRE As String
        Public Property CARVERHESNO As String
        Public Property CARACIK1 As String
        Public Property CARACIK2 As String
        Public Property CARACIK3 As String
        Public Property CAREKCHAR2 As String
        Public Property CARMUHTIPI As Integer
        Public Property CARMUHKODU As String
        Public Property CARGRUPKOD As String
        ''' <summary>
        ''' Left out of CARKART's INSERT by the same filter; ManageCari.InsertCari writes each
        ''' address as its own row right after its account.
        ''' </summary>
        Public Property LISTADRESLER As List(Of ADRESLER)
    End Class

    Public Class ADRESLER
        Public Property ADRTIP As Integer
        Public Property ADRKOD1 As String
        Public Property ADRREFNO As Integer
        Public Property ADRITEMNO As Integer
        Public Property ADRADRES1 As String
        Public Property ADRADRES2 As String
        Public Property ADRADRES3 As String
        Public Property ADRPOSTAKOD As String
        Public Property ADRULKE As String
        Public Property ADRIL As String
        Public Property ADRILCE As String
        Public Property ADRTEL1 As String
    End Class
End Namespace
