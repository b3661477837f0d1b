Imports System.Data.OleDb

Public Class SQLConnection
    'Класс(А-ля модуль) для подключения к базам. В частности тут делается работа с базами(на запись). 
    'А ДатаReader"Ы получаются в форм, например в интерфейсе

    Dim SQLStringConnectionDefault As String
    Dim oledbCon As New OleDbConnection
	''' <summary>
	''' One command is shared by all calls, and each call overwrites its text.
	''' </summary>
	Dim OleDbcmd As New OleDbCommand
	Sub New()
		'Значения по-умолчанию. Применяются, если в функции подключения получается пустой пораметр
		SQLStringConnectionDefault = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & strDBPath & "\calendar.dat;" & _
		"Jet OLEDB:Database Password=<db-password>"

		OleDbcmd.Connection = oledbCon
	End Sub

	''' <summary>
	''' Setting ConnectionString on an open connection throws, so it must be closed first, as
	''' RefreshConnection does.
	''' </summary>
	Sub Connection(ByVal SQLStringConnection As String, ByVal isDefaultConnection As Boolean)
		If isDefaultConnection Then
			oledbCon.ConnectionString = SQLStringConnectionDefault
		Else
			oledbCon.ConnectionString = SQLStringConnection
		End If
		oledbCon.Open()
	End Sub

	Sub CloseConnection()
		oledbCon.Close()
	End Sub

	Sub CommandNonQuery(ByVal SQLString As String)
		'Добавляем в таблицу значения
		OleDbcmd.CommandType = CommandType.Text
		OleDbcmd.CommandText = SQLString
		OleDbcmd.ExecuteNonQuery()
	End Sub

	Default ReadOnly Property CommandReader(ByVal SQLString As String) As OleDbDataReader
		Get
			OleDbcmd.CommandType = CommandType.Text
			OleDbcmd.CommandText = SQLString
			Return OleDbcmd.ExecuteReader(CommandBehavior.SingleResult)
		End Get
	End Property

	''' <summary>
	''' A command on this connection with the values bound, in order, to the ? placeholders.
	''' </summary>
	Function Command(ByVal SQLString As String, ByVal ParamArray Values() As Object) As OleDbCommand
		Command = New OleDbCommand(SQLString, oledbCon)
		For Each Value As Object In Values
			Command.Parameters.AddWithValue("?", Value)
		Next
	End Function

	ReadOnly Property CommandScalar(ByVal SQLString As String) As Integer
		Get
			OleDbcmd.CommandType = CommandType.Text
			OleDbcmd.CommandText = SQLString
			' The first column of the first row is converted to Integer; a DBNull value fails the
			' conversion.
			Return OleDbcmd.ExecuteScalar
		End Get
	End Property

	'Если меняется какаята-либо настройка пути к базе 
	Sub RefreshConnection()
		oledbCon.Close()
		Connection("", True)
	End Sub
End Class
