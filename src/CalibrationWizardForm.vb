<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CalibrationWizardForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents updnDecPlacesAlarm As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkCustom As System.Windows.Forms.CheckBox
    Friend WithEvents txtUnitCustom As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomConvFactorL As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents lblDBEqualText As System.Windows.Forms.Label
    Friend WithEvents lblDBExplanationText As System.Windows.Forms.Label
    Friend WithEvents updnCustomFactor As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboSampleRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomDescription As System.Windows.Forms.Label

    '***********************************************************************************************
    '*  For the PSoC, 2147483520 is the maximum value that a float can hold regardless of decimal  *
    '*  placement                                                                                  *
    '***********************************************************************************************
    Const PSOC_FLOAT_MAX As Integer = 2147483520
    ''' <summary>
    ''' 2147483520 is 2^31 minus 128, the largest single-precision value below 2^31, so these bounds
    ''' convert between Single and Integer without overflow. A limit of 2147483647 would round up to
    ''' 2^31 as a Single and no longer fit an Integer. The minimum mirrors the maximum rather than
    ''' using -2^31.
    ''' </summary>
    Const PSOC_FLOAT_MIN As Integer = -2147483520

    '***********************************************************************************************
    '*  When editing the custom conversion factor, we need to limit it to a value that the user   *
    '*  can see in the 5 digit LCD display.                                                        *
    '***********************************************************************************************
    ''' <summary>
    ''' The range is symmetric, so a negative factor is held to the same magnitude as a positive
    ''' one. As Integers, both bounds convert to Decimal exactly when applied to a NumericUpDown.
    ''' </summary>
    Const CUSTOM_FACTOR_MIN As Integer = -500

    Public CalLoOhms As Decimal
    Public CalLoDegF As Decimal
    Public CalLoDegC As Decimal
    Public CalLoPSIG As Decimal
    Public CalHiOhms As Decimal
    Public CalHiDegF As Decimal
    Public CalHiDegC As Decimal
    Public CalHiPSIG As Decimal
    Public TimeOut As Boolean

    Public DGauge As DGaugeProperties
    Public MainStep As MainSteps
    Public CalStep As Integer
    Public CalMode As Integer
    Public ForwardStep As Boolean

    Public Const PCS_V0 As String = "0-1V"  'Analog Output Constants    Table 2-2 in SAD
    Public Const PCS_V1 As String = "0-5V"  'The values are the max values that each of the cooresponding units
    Public Const PCS_V2 As String = "0-10V" 'are supposed to be connected to in H3 mode. The vaules should represent the V2 setting in code
    Public Const PCS_MA As String = "4-20mA"

    ''' <summary>
    ''' These Integers pair with the strings above by suffix (V0, V1, V2, MA) and run from 0 to 3 in
    ''' the same order. Adding or reordering an output range means changing both lists together.
    ''' </summary>
    Public Const PCV_V0 As Integer = 0      'Analog Output Constants    Table 2-2 in SAD
    Public Const PCV_V1 As Integer = 1      'The values are the max values that each of the cooresponding units
    Public Const PCV_V2 As Integer = 2      'are supposed to be connected to in H3 mode. The values should represent the V2 setting in code
    Public Const PCV_MA As Integer = 3

    '*******************************************************************************
    '* DTG (Temperature) sensor types
    '*******************************************************************************
    Public Const DTGRTD1 As Integer = 1
    ''' <summary>
    ''' Types 1 to 4 are temperature gauges and 5 to 6 are pressure gauges. Each base type is
    ''' followed by its W variant at the next value, so a new type must not reuse a number already
    ''' taken here.
    ''' </summary>
    Public Const DTGRTD1W As Integer = 2
    Public Const DTGTC1 As Integer = 3
    Public Const DTGTC1W As Integer = 4

    Public Const DPG4091 As Integer = 5
    Public Const DPG4091W As Integer = 6
    ''' <summary>
    ''' EP_ and ZO_ come in 385/392 pairs, matching LookupTable385, LookupTable392 and the two alpha
    ''' radio buttons, so another alpha would need a constant of each kind.
    ''' </summary>
    Public Const EP_385 As Integer = -330    'LSB Catalog 385 E_per string in 0.001 ohms
    Public Const EP_392 As Integer = -320
    Public Const ZO_385 As Integer = 34 'MSB Catalog 385   O_ohms string in 0.001 ohms
    Public Const ZO_392 As Integer = 33

    ''' <summary>
    ''' These fields are Single, while the NumericUpDown controls and the calibration fields use
    ''' Decimal, so a value kept here holds only about seven significant digits. For example,
    ''' 1234.5678 stored here reads back as 1234.568 when converted to Decimal.
    ''' </summary>
    Public newConvFactor As Single  'Current and previous values of the custom conversion factor
    Public oldConvFactor As Single
    Public oldSLValue As Single     'Store the old values of alarm setpoints and dead band to change the displayed units when
    Public oldSHValue As Single     'custom units are applied.
    Public oldAASPLow As Single
    Public oldAASPHigh As Single
    Public oldDeadBand As Single

End Class
