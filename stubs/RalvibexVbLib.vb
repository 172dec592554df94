' Stand-in for the RalvibexVbLib library: module RalvibexVbLib and class cStringList, with only the
' members that LorreTec calls, written from their callers.
Namespace RalvibexVbLib

	Public Module RalvibexVbLib
		Public Function RalvibexVb_LoadStringFromFile(ByVal sFile As String, ByVal bBreakOnFirstError As Boolean, ByVal bIgnoreUnconvertible As Boolean, ByRef bConversionSuccessful As Boolean, ByVal oEncoding As Encoding, ByRef sMessage As String) As String
			Return AccVbLib.AccVbLib.AccVb_LoadStringFromFile(sFile, bBreakOnFirstError, bIgnoreUnconvertible, bConversionSuccessful, oEncoding, sMessage)
		End Function
	End Module
	'############################################################################
	' A text split at sSeparator into items counted from 1.
	Public Class cStringList
		Private m_sText As String = ""
		Private m_sSeparator As String = ""
		Private m_asItems() As String = {""}

		Public Sub Load(ByVal sFile As String, ByVal bBreakOnFirstError As Boolean, ByVal bIgnoreUnconvertible As Boolean, ByVal oEncoding As Encoding)
			m_sText = RalvibexVb_LoadStringFromFile(sFile, bBreakOnFirstError, bIgnoreUnconvertible, False, oEncoding, "")
			sSeparator = m_sSeparator
		End Sub

		Public Property sSeparator As String
			Get
				Return m_sSeparator
			End Get
			Set(ByVal value As String)
				m_sSeparator = value
				m_asItems = If(String.IsNullOrEmpty(value), {m_sText}, m_sText.Split({value}, StringSplitOptions.None))
			End Set
		End Property

		Public Function GetSeparatorCount() As Integer
			Return m_asItems.Length - 1
		End Function

		Public Function GetItem(ByVal i As Integer) As String
			Return m_asItems(i - 1)
		End Function
	End Class
End Namespace
