Public Class ClsStringProc
	''' <summary>
	''' Ordered field definitions; the value of each "C" or "UC" entry is read up to where the
	''' following entry's name appears.
	''' </summary>
	Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
	''' <summary>
	''' Extracted values, one per "C" or "UC" entry, in list order; cleared at the start of each
	''' StrGetChg call.
	''' </summary>
	Dim m_StrList As New List(Of String)

	Public ReadOnly Property GetStrList() As List(Of String)
		Get
			Return m_StrList
		End Get
	End Property

	Public WriteOnly Property SetDataInfo() As List(Of ClsJobDefine.DATA_INFO)
		Set(ByVal value As List(Of ClsJobDefine.DATA_INFO))
			m_DataInfo = value
		End Set

	End Property

	''' <summary>
	''' Pulls each string field's value out of Strparam and masks it with asterisks in the caller's
	''' string, since Strparam is ByRef; any missing name raises the resource error.
	''' </summary>
	Public Sub StrGetChg(ByRef Strparam As String)
		Dim startIndex As Integer = 0  '저장용 시작 인덱스
		Dim BeginEndinx(1) As Integer
		Dim len As Integer                '실제 문자열 길이
		Dim begin As Integer  '실제 문자열 시작점
		Dim readString As String = ""      '실제 문자열
		Dim strErr As String = ClsResource.Instance.GetString("CJ_StringProc_01")

		m_StrList.Clear()
		For inx As Integer = 0 To m_DataInfo.Count - 1

			If Not (m_DataInfo.Item(inx).Dtype = "C" Or m_DataInfo.Item(inx).Dtype = "UC") Then
				Continue For
			End If
			StrChk(inx)

			'1.index를 찾아 문자열 이름 시작, 끝을 찾기
			BeginEndinx(0) = Strparam.IndexOf(m_DataInfo.Item(inx).Name, startIndex)
			BeginEndinx(1) = Strparam.IndexOf(m_DataInfo.Item(inx + 1).Name, startIndex)

			If BeginEndinx(0) = -1 Or BeginEndinx(1) = -1 Then
				Throw New Exception(strErr)
			End If

			' One separator character is skipped on each side: for "A=hello,B=x", begin is 0+1+1=2
			' and len is 8-2-1=5, giving "hello".
			begin = BeginEndinx(0) + m_DataInfo.Item(inx).Name.Length + 1
			len = BeginEndinx(1) - begin - 1
			'2.문자열 읽기 (문자열 이름 끝과 문자열 이름 시작 사이) 
			readString = Strparam.Substring(begin, len)
			m_StrList.Add(readString)

			' The next search starts after the following name and its separator, so earlier text
			' is not matched again.
			startIndex = BeginEndinx(1) + m_DataInfo.Item(inx + 1).Name.Length + 1
			'3.문자열 지워 만들기
			Strparam = SetStr(begin, len, Strparam)
		Next

	End Sub

	''' <summary>
	''' Both the entry and the one after it must have a non-empty Name and DisName.
	''' </summary>
	Private Sub StrChk(ByVal Index As Integer)
		Dim strErr As String = ClsResource.Instance.GetString("CJ_StringProc_01")
		If String.IsNullOrEmpty(m_DataInfo.Item(Index).Name) Then
			Throw New Exception(strErr)
		End If

		If String.IsNullOrEmpty(m_DataInfo.Item(Index).DisName) Then
			Throw New Exception(strErr)
		End If

		If String.IsNullOrEmpty(m_DataInfo.Item(Index + 1).Name) Then
			Throw New Exception(strErr)
		End If

		If String.IsNullOrEmpty(m_DataInfo.Item(Index + 1).DisName) Then
			Throw New Exception(strErr)
		End If
	End Sub

	''' <summary>
	''' The masked string keeps its length, so later positions stay valid.
	''' </summary>
	Private Function SetStr(ByVal Index As Integer, ByVal Len As Integer, ByVal Strparam As String) As String
		Dim Chr As Char() = Strparam.ToCharArray

		For inx As Integer = 0 To Len - 1
			Chr(Index + inx) = "*"c
		Next

		Return New String(Chr)
	End Function
End Class
