''' <summary>
''' Splits a keyword list on its delimiter into phrases, counted from 1. An empty piece is no phrase.
''' </summary>
Public Class CKeywords

	Private m_phrases As New Collection

	''' <summary>
	''' vbCrLf unless set, as EnsureSettings joins the default keywords with vbCrLf.
	''' </summary>
	Public Property KeywordListDelimiter As String = vbCrLf

	Public WriteOnly Property KeywordList As String
		Set(ByVal value As String)
			Dim phrase As String

			m_phrases = New Collection
			For Each phrase In Split(value, KeywordListDelimiter)
				If phrase <> "" Then
					m_phrases.Add(phrase)
				End If
			Next phrase
		End Set
	End Property

	Public ReadOnly Property PhraseCount As Integer
		Get
			Return m_phrases.Count
		End Get
	End Property

	Public ReadOnly Property PhraseItem(ByVal index As Integer) As String
		Get
			Return m_phrases(index)
		End Get
	End Property
End Class
