' Enumerates two page styles, with explicit variable declaration required.
Option Explicit On 

''' <summary>
''' Implicit values: interior is 0, exterior is 1.
''' </summary>
Public Enum PageStyle
	eWPS_Interior
	eWPS_Exterior
End Enum
