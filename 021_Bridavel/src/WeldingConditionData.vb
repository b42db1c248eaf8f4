''' <summary>
''' One generated pass of the weld-condition generator (frmWeldCondGen): tool shift, power,
''' weaving, arc-sensor and crater values. The CSV that frmWeldCondGen saves writes the properties
''' in this order.
''' </summary>
Public Class WeldingConditionData
	Public Property Layer As Integer
	Public Property Pass As Integer
	Public Property ToolShiftX As Decimal
	Public Property ToolShiftY As Decimal
	Public Property ToolShiftZ As Decimal
	Public Property ToolShiftB As Decimal
	Public Property Current As Integer
	Public Property Fead As Decimal
	Public Property Voltage As Decimal
	Public Property Speed As Integer
	Public Property Intake As Integer
	Public Property Amplitude As Decimal
	Public Property Frequency As Decimal
	Public Property Tilt As Decimal
	Public Property Rotation As Decimal
	Public Property ArcSensorXAim As Integer
	Public Property ArcSensorXCorrection As Integer
	Public Property ArcSensorZAim As Integer
	Public Property ArcSensorZCorrection As Integer
	Public Property CraterCurrent As Integer
	Public Property CraterVoltage As Decimal
	Public Property CraterTime As Decimal
End Class
