Imports System.Data.SqlClient

''' <summary>State shared with a hosting program and between the windows.</summary>
Public Class Islemler
    ''' <summary>The master database name a hosting program sets before New AktarimUI(connection).</summary>
    Public Shared MasterName As String
    ''' <summary>The shared command that AktarimUI points at a connection and the lists query through.</summary>
    Public Shared Command As SqlCommand
End Class
