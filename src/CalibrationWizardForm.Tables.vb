' Holds the designer-generated constructor and disposal logic for the calibration wizard form, and
' declares its shared fields: two ascending Decimal lookup tables, lists of pressure and
' temperature unit names, calibration coefficients, and flags and settings the rest of the form
' reads and writes. Field initialisers run before the constructor body, so every field below
' already has its starting value when InitializeComponent builds the controls.
Imports System.ComponentModel
Imports System.IO.Ports

Partial Public Class CalibrationWizardForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
	''' <summary>
	''' Any setup that touches controls must come after InitializeComponent, because the controls do
	''' not exist until that call creates them.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'Add any initialization after the InitializeComponent() call
	End Sub
	'Required by the Windows Form Designer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Managed components are released only on an explicit Dispose (disposing True); the base
		' class call below runs in both cases.
		If disposing Then
			' The Nothing check stops a NullReferenceException when no component container was
			' ever created.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
#End Region

    ''' <summary>
    ''' Both tables rise steadily but by shrinking steps: here 18.04 to 20.44 is a step of 2.40,
    ''' while the last step, 331.04 to 332.79, is 1.75.
    ''' </summary>
    Public LookupTable385() As Decimal = {18.04, 20.44, 22.83, 25.2, 27.57, 29.93, 32.27, 34.61, 36.94, 39.26, 41.57, 43.88, 46.17, 48.46, 50.74, 53.02, 55.29, 57.55, 59.81, 62.06, 64.3, 66.54, 68.77, 71, 73.22, 75.44, 77.66, 79.86, 82.07, 84.27, 86.47, 88.66, 90.85, 93.03, 95.21, 97.39, 99.57, 101.74, 103.9, 106.07, 108.23, 110.38, 112.53, 114.68, 116.83, 118.97, 121.11, 123.24, 125.37, 127.5, 129.62, 131.74, 133.86, 135.97, 138.08, 140.19, 142.29, 144.39, 146.49, 148.58, 150.67, 152.75, 154.83, 156.91, 158.98, 161.05, 163.12, 165.18, 167.24, 169.3, 171.35, 173.4, 175.45, 177.49, 179.53, 181.56, 183.59, 185.62, 187.65, 189.67, 191.68, 193.7, 195.71, 197.71, 199.71, 201.71, 203.71, 205.7, 207.69, 209.67, 211.66, 213.63, 215.61, 217.58, 219.55, 221.51, 223.47, 225.42, 227.38, 229.33, 231.27, 233.21, 235.15, 237.09, 239.02, 240.95, 242.87, 244.79, 246.71, 248.62, 250.53, 252.44, 254.34, 256.24, 258.14, 260.03, 261.92, 263.8, 265.68, 267.56, 269.44, 271.31, 273.17, 275.04, 276.9, 278.75, 280.61, 282.46, 284.3, 286.14, 287.98, 289.82, 291.65, 293.48, 295.3, 297.12, 298.94, 300.75, 302.56, 304.37, 306.17, 307.97, 309.77, 311.56, 313.35, 315.14, 316.92, 318.7, 320.47, 322.24, 324.01, 325.77, 327.53, 329.29, 331.04, 332.79}
    Public LookupTable392() As Decimal = {19.03, 21.46, 23.88, 26.28, 28.68, 31.07, 33.45, 35.82, 38.18, 40.53, 42.87, 45.21, 47.54, 49.86, 52.18, 54.49, 56.79, 59.08, 61.37, 63.66, 65.94, 68.21, 70.48, 72.74, 75, 77.25, 79.5, 81.75, 83.99, 86.22, 88.46, 90.68, 92.91, 95.13, 97.34, 99.56, 101.77, 103.97, 106.17, 108.37, 110.57, 112.76, 114.95, 117.13, 119.31, 121.49, 123.66, 125.83, 128, 130.16, 132.32, 134.47, 136.62, 138.77, 140.92, 143.06, 145.19, 147.33, 149.46, 151.58, 153.7, 155.82, 157.94, 160.05, 162.16, 164.26, 166.36, 168.46, 170.55, 172.64, 174.73, 176.81, 178.89, 180.96, 183.04, 185.1, 187.17, 189.23, 191.29, 193.34, 195.39, 197.44, 199.48, 201.52, 203.55, 205.58, 207.61, 209.64, 211.66, 213.68, 215.69, 217.7, 219.71, 221.71, 223.71, 225.7, 227.7, 229.68, 231.67, 233.65, 235.63, 237.6, 239.57, 241.54, 243.5, 245.46, 247.42, 249.37, 251.32, 253.26, 255.2, 257.14, 259.07, 261, 262.93, 264.85, 266.77, 268.69, 270.6, 272.51, 274.42, 276.32, 278.21, 280.11, 282, 283.89, 285.77, 287.65, 289.52, 291.4, 293.27, 295.13, 296.99, 298.85, 300.7, 302.56, 304.4, 306.25, 308.09, 309.92, 311.75, 313.58, 315.41, 317.23, 319.05, 320.86, 322.67, 324.48, 326.28, 328.08, 329.88, 331.67, 333.46, 335.25, 337.03}
    ''' <summary>
    ''' Position 0 is "PSI" and position 5 is "mb", so any stored position instead of a name depends
    ''' on this order staying fixed.
    ''' </summary>
    Public DPGUnits() As String = {"PSI", "in-H2O", "in-Hg", "hPa", "bar", "mb"}
    Public DTGUnits() As String = {"°C", "°F", "°K", "°R"}
    Public CalUnits As String = ""    'This is simply for display on the dialog
    Public CalUnitNum As Integer = 0  'This is number of Cal Units active (last used)

    Public InCalDialog As Boolean = False
    Public Notation As String = "F"
    Public DPlacesX As Integer = 8
    Public FormLoaded As Boolean = False
    Public Slope As Decimal = 0.0
    Public Intercept As Decimal = 0.0
    Public AltScaleSlope As Decimal = 0.0
    Public AltScaleIntercept As Decimal = 0.0
    Public DisplayStep As Integer = 0
    ''' <summary>
    ''' The port is built with SerialPort's default settings when the form is instantiated, so each
    ''' form instance owns its own port object.
    ''' </summary>
    Dim _serialPort As New SerialPort
    ''' <summary>
    ''' StringCollection accepts duplicate entries, so repeated additions of the same port name are
    ''' all kept.
    ''' </summary>
    Public USBSerialPorts As New System.Collections.Specialized.StringCollection 'List of detected USB-COM ports
    Public FromUnits As Integer = 0
    Private UnitConversionFlag As Boolean = False
    Private DontProcessCustom As Boolean = False
    Public IsLoadingControls As Boolean = False
    
End Class
