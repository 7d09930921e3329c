	Namespace CLS
Public Class DataLayer

	#Region "Varaibles Globales"
	Private Connection as ADODB.Connection
	Private SQLINS As String
	Private StringConeccion as String
	#end region

#Region "Conecciones"

	''' <summary>
	''' Opens Database.mdb through Jet 4.0 from the program's own directory; Exec and DisConnect
	''' need this call first. The first time, when Database.mdb does not exist yet, Open creates it
	''' empty and the statements of Database.sql, beside it, create its tables.
	''' </summary>
	Public Sub Connect()
		Try           
            Connection = new ADODB.Connection
            Connection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False; Data Source=" & New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\Database.mdb"
			Connection.ConnectionTimeout = 120
			' Read before Open creates the file, so a missing Database.sql leaves no table-less file.
			Dim Tables As String = If(System.IO.File.Exists(New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\Database.mdb"), "", System.IO.File.ReadAllText(New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().Info.DirectoryPath & "\Database.sql"))
			Connection.Open()
			For Each Statement As String In Tables.Split(";"c)
				If Statement.Trim.Length > 0 Then Connection.Execute(Statement)
			Next
		Catch ex as Exception
			Throw ex
		End Try
    End Sub

    Public Sub DisConnect()
		Try
			Connection.Close
		Catch ex as Exception
			Throw ex
		End Try
	End Sub

	#end region

	''' <summary>
	''' Returns Nothing when Execute fails, so callers must test for Nothing.
	''' </summary>
	Public Function Exec(ByVal InstruccionSQL As String) As ADODB.Recordset
		Dim rsSelect as ADODB.Recordset = Nothing
		Try									
			rsSelect = Connection.Execute(InstruccionSQL)
		Catch ex as Exception
		End Try
		return rsSelect
	End Function

	''' <summary>
	''' Runs a statement whose ? marks take Values in order; like Exec, Nothing when it fails.
	''' </summary>
	Public Function Exec(ByVal InstruccionSQL As String, ByVal ParamArray Values() As Object) As ADODB.Recordset
		Dim rsSelect as ADODB.Recordset = Nothing
		Try
			Dim Command As New ADODB.Command
			Command.ActiveConnection = Connection
			Command.CommandText = InstruccionSQL
			rsSelect = Command.Execute(Nothing, Values)
		Catch ex as Exception
		End Try
		return rsSelect
	End Function
	
End Class
End Namespace
