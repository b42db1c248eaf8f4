''' <summary>
''' Holds fixed option lists for welding equipment, a key class that compares five equipment choices
''' by value, and a settings class for one facility with four per-supply tables. The settings class
''' is reached through its shared Instance. Save writes its values as "key,value,comment" lines in
''' Shift_JIS, and Load reads such a file back, choosing the target field from each line's first
''' field. Scalar selections are Integers that start at -1 after construction or Clear, while Load
''' stores 0 for an empty value. Per-supply Current, Output and Feed rows are keyed as
''' PowerSupplyNCurrentM and the like, with N from 1 to 4.
''' </summary>
Public Module FacilitiesInformationDataList
    Public WeldingRobot As New List(Of String) From {
        "C3",
        "C4",
        "C5"
    }

    Public PowerSupply As New List(Of String) From {
         My.Resources.FacilitiesInformationDataPowerSupplyYD600VH1,
         My.Resources.FacilitiesInformationDataPowerSupplyYD600RF2,
         My.Resources.FacilitiesInformationDataPowerSupplyYD500GR3,
         My.Resources.FacilitiesInformationDataPowerSupplyWelbeeP500L
     }

    Public WireMaterial As New List(Of String) From {
         My.Resources.FacilitiesInformationDataWireMaterialMildSteel
     }

    ''' <summary>
    ''' These are Single values. When one is passed to FacilitiesInformationDataKey it widens to
    ''' Double, so 1.2 becomes 1.2000000476837158.
    ''' </summary>
    Public WireDiameter As New List(Of Single) From {
       1.2,
       1.4,
       1.6
     }

    Public WeldingMethod As New List(Of String) From {
             My.Resources.FacilitiesInformationDataWeldingMethodCO2,
             My.Resources.FacilitiesInformationDataWeldingMethodMAG,
             My.Resources.FacilitiesInformationDataWeldingMethodPMAG
         }

    Public WireExtension As New List(Of Integer) From {
        15,
        20,
        25,
        30
    }


End Module

''' <summary>
''' Equals and GetHashCode both use the same five properties, so the class can serve as a dictionary
''' or set key with value equality.
''' </summary>
Public Class FacilitiesInformationDataKey

    Public Property PowerSupply As String
    Public Property WireMaterial As String
    ''' <summary>
    ''' Filled from a Single, so a key built from WireDiameter entries equals another key built the
    ''' same way, but not one holding the Double literal 1.2.
    ''' </summary>
    Public Property WireDiameter As Double
    Public Property WeldingMethod As String
    Public Property WireExtension As Integer

    Public Sub New(_PowerSupply As String, _WireMaterial As String, _WireDiameter As Single, _WeldingMethod As String, _WireExtension As Integer)
        Me.PowerSupply = _PowerSupply
        Me.WireMaterial = _WireMaterial
        Me.WireDiameter = _WireDiameter
        Me.WeldingMethod = _WeldingMethod
        Me.WireExtension = _WireExtension
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' TryCast gives Nothing for a null argument or another type, which makes Equals return
        ' False.
        Dim x = TryCast(obj, FacilitiesInformationDataKey)
        Return x IsNot Nothing AndAlso Me.PowerSupply = x.PowerSupply AndAlso Me.WireMaterial = x.WireMaterial AndAlso Me.WireDiameter = x.WireDiameter AndAlso Me.WeldingMethod = x.WeldingMethod AndAlso Me.WireExtension = x.WireExtension
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Hashes the five fields as a ValueTuple, so keys equal by value share a hash. The
        ' properties are settable, and changing one after the key is stored in a dictionary leaves
        ' it filed under its old hash.
        Return (Me.PowerSupply, Me.WireMaterial, Me.WireDiameter, Me.WeldingMethod, Me.WireExtension).GetHashCode()
    End Function

End Class


Public Class FacilitiesInformationSettingData

    Public Enum WeldingMethod
        CO2
        MAG
        PMAG
        CMT
    End Enum

    ''' <summary>
    ''' Created when the type is first used, so the Nothing check in the getter only matters if this
    ''' field is cleared later.
    ''' </summary>
    Private Shared _Instance As New FacilitiesInformationSettingData()
    Public Shared ReadOnly Property Instance As FacilitiesInformationSettingData
        Get
            If _Instance Is Nothing Then _Instance = New FacilitiesInformationSettingData()
            Return _Instance
        End Get
    End Property
    ''' <summary>
    ''' Every index starts at -1 and each of the four tables gets a fresh PowerSupply. Clear repeats
    ''' these exact values, so the two must change together.
    ''' </summary>
    Public Sub New()

        Me.FacilitiesName = Nothing
        Me.WeldingRobot = -1
        Me.PowerSupply = -1
        Me.WireMaterial = -1
        Me.WireDiameter = -1

        Me.WeldingMethod1 = -1
        Me.WireExtension1 = -1
        Me.WeldingMethod2 = -1
        Me.WireExtension2 = -1
        Me.WeldingMethod3 = -1
        Me.WireExtension3 = -1
        Me.WeldingMethod4 = -1
        Me.WireExtension4 = -1

        ' Four entries line up with the WeldingMethod1–4 and WireExtension1–4 pairs, with the
        ' cases in Save and with the [1-4] range that Load accepts.
        Me.ListPowerSupplySettings = New List(Of PowerSupply) From {
            New PowerSupply(),
            New PowerSupply(),
            New PowerSupply(),
            New PowerSupply()
        }

    End Sub
    Public Property FacilitiesName As String

    Public Property WeldingRobot As Integer
    Public Property PowerSupply As Integer
    Public Property WireMaterial As Integer
    Public Property WireDiameter As Integer

    Public Property WeldingMethod1 As Integer
    Public Property WireExtension1 As Integer
    Public Property WeldingMethod2 As Integer
    Public Property WireExtension2 As Integer
    Public Property WeldingMethod3 As Integer
    Public Property WireExtension3 As Integer
    Public Property WeldingMethod4 As Integer
    Public Property WireExtension4 As Integer

    Public Property ListPowerSupplySettings As List(Of PowerSupply)

    ''' <summary>
    ''' Returns True without writing when path is Nothing or empty, because VB's string "=" treats
    ''' Nothing and "" alike. Any I/O error returns False and shows no message, unlike Load.
    ''' </summary>
    Public Overloads Function Save(ByVal path As String) As Boolean

        If path = Nothing Then
            Return True
        End If

        Try
            ' False means an existing file is overwritten rather than appended to. The encoding
            ' must match the one Load uses.
            Using writer As New IO.StreamWriter(path, False, System.Text.Encoding.GetEncoding("shift_jis"))
                ' The first two header fields must be exactly "Data type" and "value", because
                ' Load rejects a file whose first line differs.
                writer.WriteLine($"Data type,value,{My.Resources.FileCommentHeader}")
                ' Each line is key, value, comment, and Load ignores the third field. A
                ' FacilitiesName containing a comma would be split, and only the text before that
                ' comma is read back.
                writer.WriteLine("FacilitiesName" & "," & Instance.FacilitiesName & $",{My.Resources.FileCommentSystemName}")
                writer.WriteLine("WeldingRobot" & "," & Instance.WeldingRobot.ToString & $",{My.Resources.FileCommentRoboType}")
                writer.WriteLine("PowerSupply" & "," & Instance.PowerSupply.ToString & $",{My.Resources.FileCommentWeldSource}")
                writer.WriteLine("WireMaterial" & "," & Instance.WireMaterial.ToString & $",{My.Resources.FileCommentWireType}")
                writer.WriteLine("WireDiameter" & "," & Instance.WireDiameter.ToString & $",{My.Resources.FileCommentWireDiameter}")

                ' PSN is the 1-based supply number. It is used in the row keys and to pick which
                ' WeldingMethodN and WireExtensionN pair to write.
                Dim PSN As Integer = 1

                ' Iterates this object's list, while the scalar lines read Instance. The two are
                ' the same object when Save is called on Instance.
                For Each PS In ListPowerSupplySettings

                    ' Only supply numbers 1 to 4 have a scalar pair. A fifth table entry would
                    ' still write its rows, but with no WeldingMethod line.
                    Select Case PSN
                        Case 1
                            writer.WriteLine("WeldingMethod1" & "," & Instance.WeldingMethod1.ToString & $",{My.Resources.FileCommentWS}1{My.Resources.FileCommentWeldType}")
                            writer.WriteLine("WireExtension1" & "," & Instance.WireExtension1.ToString & $",{My.Resources.FileCommentWS}1{My.Resources.FileCommentEXT}")
                        Case 2
                            writer.WriteLine("WeldingMethod2" & "," & Instance.WeldingMethod2.ToString & $",{My.Resources.FileCommentWS}2{My.Resources.FileCommentWeldType}")
                            writer.WriteLine("WireExtension2" & "," & Instance.WireExtension2.ToString & $",{My.Resources.FileCommentWS}2{My.Resources.FileCommentEXT}")
                        Case 3
                            writer.WriteLine("WeldingMethod3" & "," & Instance.WeldingMethod3.ToString & $",{My.Resources.FileCommentWS}3{My.Resources.FileCommentWeldType}")
                            writer.WriteLine("WireExtension3" & "," & Instance.WireExtension3.ToString & $",{My.Resources.FileCommentWS}3{My.Resources.FileCommentEXT}")
                        Case 4
                            writer.WriteLine("WeldingMethod4" & "," & Instance.WeldingMethod4.ToString & $",{My.Resources.FileCommentWS}4{My.Resources.FileCommentWeldType}")
                            writer.WriteLine("WireExtension4" & "," & Instance.WireExtension4.ToString & $",{My.Resources.FileCommentWS}4{My.Resources.FileCommentEXT}")
                    End Select

                    ' Row numbers restart at 1 for each supply. For example, the second supply's
                    ' third current is written as "PowerSupply2Current3".
                    Dim CNo As Integer = 1

                    For Each C In PS.Current
                        ' Load reads back only row numbers 1 to 7. Rows 8 and 9 are skipped, and a
                        ' two-digit row number is read by its first digit only.
                        writer.WriteLine("PowerSupply" & PSN.ToString & "Current" & CNo.ToString & "," & C & $",{My.Resources.FileCommentWS}" & PSN.ToString & $"{My.Resources.FileCommentCurrent}" & CNo.ToString())
                        CNo = CNo + 1
                    Next

                    Dim ONo As Integer = 1

                    For Each O In PS.Output
                        writer.WriteLine("PowerSupply" & PSN.ToString & "Output" & ONo.ToString & "," & O & $",{My.Resources.FileCommentWS}" & PSN.ToString & $"{My.Resources.FileCommentWIOUT}" & ONo.ToString())
                        ONo = ONo + 1
                    Next

                    Dim FNo As Integer = 1

                    For Each F In PS.Feed
                        writer.WriteLine("PowerSupply" & PSN.ToString & "Feed" & FNo.ToString & "," & F & $",{My.Resources.FileCommentWS}" & PSN.ToString & $"{My.Resources.FileCommentWireFeed}" & FNo.ToString())
                        FNo = FNo + 1
                    Next

                    PSN = PSN + 1
                Next
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared Instance, not necessarily the object it is called on. Each recognized key
    ''' is assigned as it is read, so a failure midway leaves earlier values applied. Keys absent
    ''' from the file keep whatever Instance held before.
    ''' </summary>
    Public Overloads Function Load(ByVal path As String) As Boolean
        Dim resultDatas As New List(Of String())

        ' Unlike Save, a missing path counts as a failure here.
        If String.IsNullOrEmpty(path) Then
            Return False
        End If

        Try
            Using reader = New IO.StreamReader(path, System.Text.Encoding.GetEncoding("shift_jis"))
                Do
                    Dim line As String = reader.ReadLine
                    If line Is Nothing Then Exit Do
                    ' Splits on every comma. A recognized key on a line without a comma has no
                    ' d(1), and the resulting index error is caught below.
                    Dim data() As String = line.Split(CChar(","))
                    resultDatas.Add(data)
                Loop
            End Using

            ' An empty file has no row 0, which throws and is reported through the message box. A
            ' wrong header returns False with no message.
            If resultDatas(0)(0) <> "Data type" OrElse resultDatas(0)(1) <> "value" Then Return False

            ' The header row falls into Case Else and matches no pattern, so it is skipped.
            For Each d In resultDatas

                ' Exact keys are tested before the patterns, so the plain "PowerSupply" line is
                ' handled here and never reaches the regex checks.
                Select Case d(0)
                    Case "FacilitiesName"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.FacilitiesName = Nothing
                        Else
                            Instance.FacilitiesName = d(1)
                        End If
                    Case "WeldingRobot"
                        If String.IsNullOrEmpty(d(1)) Then
                            ' An empty value sets 0 here, not the -1 that the constructor and
                            ' Clear use.
                            Instance.WeldingRobot = 0
                        Else
                            ' The String is converted to Integer implicitly. Non-numeric text such
                            ' as "abc" throws, which ends the load in the Catch block.
                            Instance.WeldingRobot = d(1)
                        End If
                    Case "PowerSupply"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.PowerSupply = 0
                        Else
                            Instance.PowerSupply = d(1)
                        End If
                    Case "WireMaterial"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WireMaterial = 0
                        Else
                            Instance.WireMaterial = d(1)
                        End If
                    Case "WireDiameter"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WireDiameter = 0
                        Else
                            Instance.WireDiameter = d(1)
                        End If
                    Case "WeldingMethod1"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WeldingMethod1 = 0
                        Else
                            Instance.WeldingMethod1 = d(1)
                        End If
                    Case "WireExtension1"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WireExtension1 = 0
                        Else
                            Instance.WireExtension1 = d(1)
                        End If
                    Case "WeldingMethod2"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WeldingMethod2 = 0
                        Else
                            Instance.WeldingMethod2 = d(1)
                        End If
                    Case "WireExtension2"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WireExtension2 = 0
                        Else
                            Instance.WireExtension2 = d(1)
                        End If
                    Case "WeldingMethod3"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WeldingMethod3 = 0
                        Else
                            Instance.WeldingMethod3 = d(1)
                        End If
                    Case "WireExtension3"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WireExtension3 = 0
                        Else
                            Instance.WireExtension3 = d(1)
                        End If
                    Case "WeldingMethod4"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WeldingMethod4 = 0
                        Else
                            Instance.WeldingMethod4 = d(1)
                        End If
                    Case "WireExtension4"
                        If String.IsNullOrEmpty(d(1)) Then
                            Instance.WireExtension4 = 0
                        Else
                            Instance.WireExtension4 = d(1)
                        End If
                    Case Else
                        ' IsMatch is unanchored, so the key only needs to contain the pattern. For
                        ' example, "PowerSupply3Current4" matches.
                        If System.Text.RegularExpressions.Regex.IsMatch(d(0), "PowerSupply[1-4]Current[1-7]") Then
                            ' Takes single digits in order. For "PowerSupply3Current4" the matches
                            ' are 3 and 4, giving table index 2 and row index 3.
                            Dim matches As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(d(0), "[0-9]")
                            Dim psNo As Integer = Integer.Parse(matches(0).Value)
                            Dim cNo As Integer = Integer.Parse(matches(1).Value)
                            If String.IsNullOrEmpty(d(1)) Then
                                ' An empty value stores Nothing rather than "". The row must
                                ' already exist in the list, because an index at or past Count
                                ' throws and is caught below.
                                Instance.ListPowerSupplySettings(psNo - 1).Current(cNo - 1) = Nothing
                            Else
                                Instance.ListPowerSupplySettings(psNo - 1).Current(cNo - 1) = d(1)
                            End If
                        ElseIf System.Text.RegularExpressions.Regex.IsMatch(d(0), "PowerSupply[1-4]Output[1-7]") Then
                            Dim matches As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(d(0), "[0-9]")
                            Dim psNo As Integer = Integer.Parse(matches(0).Value)
                            Dim oNo As Integer = Integer.Parse(matches(1).Value)
                            If String.IsNullOrEmpty(d(1)) Then
                                ' Same digit decoding and empty-value rule as the Current rows,
                                ' applied to the Output list.
                                Instance.ListPowerSupplySettings(psNo - 1).Output(oNo - 1) = Nothing
                            Else
                                Instance.ListPowerSupplySettings(psNo - 1).Output(oNo - 1) = d(1)
                            End If
                        ElseIf System.Text.RegularExpressions.Regex.IsMatch(d(0), "PowerSupply[1-4]Feed[1-7]") Then
                            Dim matches As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(d(0), "[0-9]")
                            Dim psNo As Integer = Integer.Parse(matches(0).Value)
                            Dim fNo As Integer = Integer.Parse(matches(1).Value)
                            If String.IsNullOrEmpty(d(1)) Then
                                ' Same digit decoding and empty-value rule as the Current rows,
                                ' applied to the Feed list.
                                Instance.ListPowerSupplySettings(psNo - 1).Feed(fNo - 1) = Nothing
                            Else
                                Instance.ListPowerSupplySettings(psNo - 1).Feed(fNo - 1) = d(1)
                            End If
                        End If
                End Select

            Next

            Return True
        Catch ex As Exception
            ' Shown for any failure while reading, converting or indexing, including an empty
            ' file.
            MessageBox.Show(My.Resources.MessageLoadBinaryError, My.Resources.MessageError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Restores the constructor's state. The list is replaced with new PowerSupply objects rather
    ''' than emptied, so code holding the old list or its entries keeps the old values.
    ''' </summary>
    Public Sub Clear()
        Me.FacilitiesName = Nothing
        Me.WeldingRobot = -1
        Me.PowerSupply = -1
        Me.WireMaterial = -1
        Me.WireDiameter = -1

        Me.WeldingMethod1 = -1
        Me.WireExtension1 = -1
        Me.WeldingMethod2 = -1
        Me.WireExtension2 = -1
        Me.WeldingMethod3 = -1
        Me.WireExtension3 = -1
        Me.WeldingMethod4 = -1
        Me.WireExtension4 = -1

        Me.ListPowerSupplySettings = New List(Of PowerSupply) From {
            New PowerSupply(),
            New PowerSupply(),
            New PowerSupply(),
            New PowerSupply()
        }

    End Sub

    ''' <summary>
    ''' Copies every setting of source into this object, the power supply tables as lists of its own.
    ''' </summary>
    Public Sub CopyFrom(source As FacilitiesInformationSettingData)
        Me.FacilitiesName = source.FacilitiesName
        Me.WeldingRobot = source.WeldingRobot
        Me.PowerSupply = source.PowerSupply
        Me.WireMaterial = source.WireMaterial
        Me.WireDiameter = source.WireDiameter

        Me.WeldingMethod1 = source.WeldingMethod1
        Me.WireExtension1 = source.WireExtension1
        Me.WeldingMethod2 = source.WeldingMethod2
        Me.WireExtension2 = source.WireExtension2
        Me.WeldingMethod3 = source.WeldingMethod3
        Me.WireExtension3 = source.WireExtension3
        Me.WeldingMethod4 = source.WeldingMethod4
        Me.WireExtension4 = source.WireExtension4

        ' Builds new PowerSupply objects with copied lists, so later edits to this object's rows
        ' leave source unchanged. The number of tables follows source rather than being fixed at
        ' four.
        Me.ListPowerSupplySettings = source.ListPowerSupplySettings.Select(Function(ps) New PowerSupply With {
            .Current = New List(Of String)(ps.Current),
            .Output = New List(Of String)(ps.Output),
            .Feed = New List(Of String)(ps.Feed)
        }).ToList()
    End Sub

    ''' <summary>
    ''' Takes a 1-based supply number. Any other value, such as 0 or 5, raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function GetWeldingMethod(PowerSupplyNo As Integer) As Integer
        Select Case PowerSupplyNo
            Case 1
                Return Me.WeldingMethod1
            Case 2
                Return Me.WeldingMethod2
            Case 3
                Return Me.WeldingMethod3
            Case 4
                Return Me.WeldingMethod4
            Case Else
                Throw New IndexOutOfRangeException
        End Select
    End Function

    ''' <summary>
    ''' Uses the same 1-based numbering and the same exception for out-of-range values as
    ''' GetWeldingMethod.
    ''' </summary>
    Public Function GetWireExtension(PowerSupplyNo As Integer) As Integer
        Select Case PowerSupplyNo
            Case 1
                Return Me.WireExtension1
            Case 2
                Return Me.WireExtension2
            Case 3
                Return Me.WireExtension3
            Case 4
                Return Me.WireExtension4
            Case Else
                Throw New IndexOutOfRangeException
        End Select
    End Function

End Class
