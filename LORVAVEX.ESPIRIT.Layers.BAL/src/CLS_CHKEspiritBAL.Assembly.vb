Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' The Espirit module as the launcher sees it: its name (the program code of its menu) and its
''' installation, which verifies the module's books and then builds the Espirit menu.
''' </summary>
Partial Public Class CLS_CHKEspiritBAL

#Region "Assembly Structure"

	Const m_AssemblyName As String = "Espirit"
	Const m_AssemblyDescription As String = "Módulo Espirit."

	''' <summary>
	''' Verifica la estructura del assembly y el menú de Espirit; 0 al terminar.
	''' </summary>
	Public Overrides Function ExecuteAssemblyBookStructure() As Integer
		Try
			MyBase.ExecuteAssemblyBookStructure()
			VerifyEspiritMenu()
			Return 0
		Catch ex As Exception
			Dim ErrMsg As String = String.Format("CLS_CHKEspiritBAL.ExecuteAssemblyBookStructure: {0}", ex.Message)
			Console.WriteLine(ErrMsg)
			Throw New Exception(ErrMsg)
		End Try
	End Function

	Public Overrides Function GetAssemblyName() As String
		Return m_AssemblyName
	End Function

	Public Overrides Function GetAssemblyDescription() As String
		Return m_AssemblyDescription
	End Function

#End Region

End Class
