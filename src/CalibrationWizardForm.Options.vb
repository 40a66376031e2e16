' Handles the option tabs of the calibration wizard form. The alarm, display, output, custom-unit
' and RF controls write their values into DGauge as strings, mostly only once FormLoaded is set,
' so that filling the controls does not write back. Output-mode, scale, notation and decimal-place
' changes all run through UpdateXferFunctions, which sets the shared Slope, Intercept and inverse
' fields that UpdateCalculator then applies to the two calculator text boxes. Switching custom
' units or changing the custom factor rescales the scale and alarm spin boxes using FromUnits, the
' old* snapshot fields and DPG409UnitConvert. It then recomputes the deadband through
' PerformDeadbandChange and DisplayDeadband.
Imports System.Globalization

Partial Public Class CalibrationWizardForm
    Inherits System.Windows.Forms.Form

#Region " Object Declarations "

#End Region

#Region " Alarm Tab Event Handlers "

    ' Works out the alarm deadband from the spin box and keeps it for the gauge.
    Private Sub PerformDeadbandChange()
        Dim Deadband As Decimal

        ' Until the form is loaded nothing is computed or stored, so filling the controls cannot
        ' overwrite the gauge's deadband.
        If FormLoaded Then
            ' For these two types the spin box is a percentage of RangeHigh: 2.5 with RangeHigh
            ' "100" gives 2.5, and with custom units and CustomFactor "3" that becomes 7.5. For
            ' any other type the spin value itself is stored.
            If DGauge.Type = DPG4091 Or DGauge.Type = DPG4091W Then
                ' Get current Deadband
                Deadband = updnAADBand.Value / 100.0 * Convert.ToDecimal(DGauge.RangeHigh, CultureInfo.InvariantCulture)

                ' Regular Deadband if NOT custom
                If DGauge.CustomEnable Then
                    ' While controls load, the stored AlarmDeadband is shown as it is, not the
                    ' recomputed value.
                    If IsLoadingControls Then
                        Deadband = DGauge.AlarmDeadband
                    Else
                        ' Custom units scale the deadband by the custom factor, so
                        ' updnCustomFactor_ValueChanged must store the new CustomFactor before it
                        ' calls here.
                        Deadband = Deadband * Convert.ToDecimal(DGauge.CustomFactor, CultureInfo.InvariantCulture)
                    End If
                Else
                    If IsLoadingControls Then
                        Deadband = DGauge.AlarmDeadband
                    Else
                        ' Converts from the sensor range's unit index to the combo's selected
                        ' index through the factor table; an index of 6 or more yields 0.
                        Deadband = DPG409UnitConvert.ConvertUnits( _
                                        Deadband, RangeToUnits(DGauge.Range), cboUnits.SelectedIndex)
                    End If
                End If
                ' DisplayDeadband both shows and stores the result, placing the units label after
                ' lblDB.
                DisplayDeadband(Deadband)
            Else
                ' Stored with the invariant culture; here the units label moves beside the spin
                ' box, not beside lblDB.
                DGauge.AlarmDeadband = updnAADBand.Value.ToString(CultureInfo.InvariantCulture)
                lblDBUnits.Top = updnAADBand.Top
                lblDBUnits.Left = updnAADBand.Right + 1
            End If
        End If
    End Sub

    Private Sub updnAADBand_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles updnAADBand.ValueChanged
        PerformDeadbandChange()
    End Sub

    ''' <summary>
    ''' Setpoints are written only once loaded. Conversions in chkCustom_CheckedChanged and the
    ''' custom factor handler reach DGauge through this event when they set the spin value.
    ''' </summary>
    Private Sub updnAASPHigh_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles updnAASPHigh.ValueChanged
        If FormLoaded Then
            DGauge.AlarmSPHigh = updnAASPHigh.Value.ToString
        End If
    End Sub

    ''' <summary>
    ''' Same as the high setpoint, for the low one.
    ''' </summary>
    Private Sub updnAASPLow_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AnalogSetpointLowNumeric.ValueChanged
        If FormLoaded Then
            DGauge.AlarmSPLow = AnalogSetpointLowNumeric.Value.ToString
        End If
    End Sub

#End Region

#Region " Display Tab Event Handlers "
    ''' <summary>
    ''' Flags are stored as the text "1" or "0".
    ''' </summary>
    Private Sub chkShowDecimalPoint_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowDecimalPoint.CheckedChanged
        If FormLoaded Then
            If chkShowDecimalPoint.Checked Then
                DGauge.ShowDecimalPoint = "1"
            Else
                DGauge.ShowDecimalPoint = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inverted: checking the disable box stores KeyPadUnLocked "0".
    ''' </summary>
    Private Sub chkKeypadDisable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkKeypadDisable.CheckedChanged
        If FormLoaded Then
            If chkKeypadDisable.Checked Then
                DGauge.KeyPadUnLocked = "0"
            Else
                DGauge.KeyPadUnLocked = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inverted like the keypad flag: checking the disable box stores BarGraphVisible "0".
    ''' </summary>
    Private Sub chkBargraphDisable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkBargraphDisable.CheckedChanged
        If FormLoaded Then
            If chkBargraphDisable.Checked Then
                DGauge.BarGraphVisible = "0"
            Else
                DGauge.BarGraphVisible = "1"
            End If
        End If
    End Sub
    ''' <summary>
    ''' The three display-alarm radios store "0", "1" and "2". They don't test Checked, so each one
    ''' also runs when its radio is cleared.
    ''' </summary>
    Private Sub rbDAlarmOff_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbDAlarmOff.CheckedChanged
        If FormLoaded Then
            DGauge.DisplayAlarmMode = "0"
        End If
    End Sub

    Private Sub rbDAlarmNormal_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbDAlarmNormal.CheckedChanged
        If FormLoaded Then
            DGauge.DisplayAlarmMode = "1"
        End If
    End Sub

    Private Sub rbDAlarmLatch_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbDAlarmLatch.CheckedChanged
        If FormLoaded Then
            DGauge.DisplayAlarmMode = "2"
        End If
    End Sub

#End Region

#Region " Output Tab Event Handlers "


    ''' <summary>
    ''' Testing Checked makes only the newly chosen radio write, not the one being cleared.
    ''' </summary>
    Private Sub rbAlpha_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton385.CheckedChanged, RadioButton392.CheckedChanged
        ' Alpha codes are "0" for 0.00385 and "1" for 0.00392; a locked probe type ("2" or "3") is kept.
        If FormLoaded And CType(sender, RadioButton).Checked And DGauge.RTDType <> "2" And DGauge.RTDType <> "3" Then
            DGauge.RTDType = CheckedCode(0, RadioButton385, RadioButton392)
        End If
    End Sub

    ''' <summary>
    ''' The mode code is the sender's position in the array, and the Checked test keeps the cleared
    ''' radio from writing.
    ''' </summary>
    Private Sub rbOutputMode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbMA.CheckedChanged, rbV1.CheckedChanged, rbV2.CheckedChanged
        If FormLoaded And CType(sender, RadioButton).Checked Then
            ' Output modes are "0" for 4-20 mA, "1" for 0-5 V and "2" for 0-10 V.
            DGauge.OutputMode = Array.IndexOf({rbMA, rbV1, rbV2}, sender).ToString
            ' The transfer endpoints depend on the mode, so both equations are rebuilt.
            UpdateXferFunctions()
        End If
    End Sub

    ''' <summary>
    ''' Scale changes rebuild the equations, including those made by the custom-unit conversions.
    ''' </summary>
    Private Sub updnScale_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SensorLowNumeric.ValueChanged, SensorHighNumeric.ValueChanged
        If FormLoaded Then
            UpdateXferFunctions()
        End If
    End Sub

    ''' <summary>
    ''' Notation is the standard numeric format letter used in the equation format strings: "E" for
    ''' scientific, "F" for fixed. This runs both when rbScientific is checked and when it is
    ''' cleared.
    ''' </summary>
    Private Sub rbScientific_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbScientific.CheckedChanged
        If FormLoaded Then
            If rbScientific.Checked Then
                Notation = "E"
            Else
                Notation = "F"
            End If
            UpdateXferFunctions()
        End If
    End Sub

    ''' <summary>
    ''' The value becomes the precision digit of those format strings, so 3 gives "F3".
    ''' </summary>
    Private Sub updnDecPlacesXfer_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles updnDecPlacesXfer.ValueChanged
        If FormLoaded Then
            UpdateXferFunctions()
        End If
    End Sub

    '  The calculator's results follow its two text boxes.
    Private Sub txtVMA2Unit_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtVMA2Unit.TextChanged
        If FormLoaded Then
            UpdateCalculator()
        End If
    End Sub

    Private Sub txtUnit2VMA_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUnit2VMA.TextChanged
        If FormLoaded Then
            UpdateCalculator()
        End If
    End Sub

    ''' <summary>
    ''' Both decimal-place spinners reapply precision to every spin box they govern.
    ''' </summary>
    Private Sub updnDecPlaces_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles updnDecPlaces.ValueChanged
        UpdateStaticDecPlaces()
    End Sub

    Private Sub updnDecPlacesAlarm_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles updnDecPlacesAlarm.ValueChanged
        UpdateStaticDecPlaces()
    End Sub
    ''' <summary>
    ''' Unlike the handlers around it, this writes whenever the value changes, whether or not the
    ''' form is loaded.
    ''' </summary>
    Private Sub updnDecPlacesLCD_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles updnDecPlacesLCD.ValueChanged
        DGauge.DecimalPlaces = updnDecPlacesLCD.Value.ToString
    End Sub

#End Region

#Region " Custom and related event handlers "

    ''' <summary>
    ''' Takes a Single, so the Decimal from PerformDeadbandChange is narrowed on the call. The text
    ''' is invariant so that chkCustom_CheckedChanged can parse lblDB.Text back with the invariant
    ''' culture.
    ''' </summary>
    Private Sub DisplayDeadband(ByVal value As Single)
        Dim DeadbandText As String = Convert.ToString(value, CultureInfo.InvariantCulture)
        ' While loading, the stored deadband is displayed and left untouched.
        If IsLoadingControls Then
            lblDB.Text = DGauge.AlarmDeadband
        Else
            lblDB.Text = DeadbandText
            DGauge.AlarmDeadband = DeadbandText
        End If

        ' The units label sits 1 pixel right of lblDB, aligned to its top.
        lblDBUnits.Top = lblDB.Top
        lblDBUnits.Left = lblDB.Right + 1
    End Sub

    ''' <summary>
    ''' Snapshots are taken before anything changes; oldConvFactor is also the base that
    ''' updnCustomFactor_ValueChanged rescales from.
    ''' </summary>
    Private Sub chkCustom_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCustom.CheckedChanged
        ' The sensor range's unit index, used as the intermediate unit in both conversion
        ' directions.
        Dim OldUnits As Integer = RangeToUnits(DGauge.Range)  ' Get units before change to custom
        oldSLValue = SensorLowNumeric.Value
        oldSHValue = SensorHighNumeric.Value
        oldAASPLow = AnalogSetpointLowNumeric.Value
        oldAASPHigh = updnAASPHigh.Value
        oldDeadBand = updnAADBand.Value
        oldConvFactor = updnCustomFactor.Value
        If chkCustom.Checked = True Then

            'Client Variables
            cboUnits.Visible = False
            txtUnitCustom.Visible = True
            updnCustomFactor.Visible = True
            lblCustomConvFactorL.Visible = True
            ' CustomEnable "1" is what cboUnits_SelectedIndexChanged and txtUnitCustom_TextChanged
            ' test.
            DGauge.CustomEnable = "1"

            'Graphics
            lblSLUnits.Text = txtUnitCustom.Text
            lblSHUnits.Text = txtUnitCustom.Text
            lblDBUnits.Text = txtUnitCustom.Text
            lblHAUnits.Text = txtUnitCustom.Text
            lblLAUnits.Text = txtUnitCustom.Text
            lblCustomDescription.Text = "* Custom Factor for Custom Units is based on the native units of the installed PX409 Sensor:  " + DGauge.Range
            lblCustomDescription.Visible = True

            'Convert scale factors and alarm setpoints
            If (DGauge.Type = DPG4091 Or DGauge.Type = DPG4091W) And Not DontProcessCustom Then
                ' The user chooses whether values are converted; No relabels the units but leaves
                ' the numbers as they are.
                If MsgBox("Convert output scaling and alarm values from " & DPGUnits(FromUnits) & _
                    " to custom units?", MsgBoxStyle.YesNo, "Unit Conversion") = MsgBoxResult.Yes Then

                    ' Each Value assignment raises that spin box's ValueChanged, so setpoints
                    ' reach DGauge and the equations are rebuilt along the way. Example: FromUnits
                    ' 4, OldUnits 0, factor 2 and value 1 give 1 × 14.504 × 2 = 29.008.
                    UnitConversionFlag = True
                    Dim CustomFactor As Single = Convert.ToSingle(updnCustomFactor.Value, CultureInfo.InvariantCulture)
                    SensorLowNumeric.Value = DPG409UnitConvert.ConvertToCustomUnits(SensorLowNumeric.Value, FromUnits, CustomFactor, OldUnits)
                    SensorHighNumeric.Value = DPG409UnitConvert.ConvertToCustomUnits(SensorHighNumeric.Value, FromUnits, CustomFactor, OldUnits)
                    AnalogSetpointLowNumeric.Value = DPG409UnitConvert.ConvertToCustomUnits(AnalogSetpointLowNumeric.Value, FromUnits, CustomFactor, OldUnits)
                    updnAASPHigh.Value = DPG409UnitConvert.ConvertToCustomUnits(updnAASPHigh.Value, FromUnits, CustomFactor, OldUnits)
                    ' The deadband is taken from lblDB's invariant text, not from the percentage
                    ' spin box.
                    Dim Deadband As Single = DPG409UnitConvert.ConvertToCustomUnits(Convert.ToSingle(lblDB.Text, CultureInfo.InvariantCulture), FromUnits, CustomFactor, OldUnits)
                    DisplayDeadband(Deadband)
                    UnitConversionFlag = False
                End If
            End If
        Else
            'Client Variables
            cboUnits.Visible = True
            txtUnitCustom.Visible = False
            updnCustomFactor.Visible = False
            lblCustomConvFactorL.Visible = False
            DGauge.CustomEnable = "0"
            ' Turning custom units off restores ProcessUnits from the combo.
            DGauge.ProcessUnits = cboUnits.SelectedIndex

            'Graphics
            lblSLUnits.Text = cboUnits.SelectedItem.ToString
            lblSHUnits.Text = cboUnits.SelectedItem.ToString
            lblDBUnits.Text = cboUnits.SelectedItem.ToString
            lblHAUnits.Text = cboUnits.SelectedItem.ToString
            lblLAUnits.Text = cboUnits.SelectedItem.ToString
            lblCustomDescription.Visible = False

            'Convert scale factors and alarm setpoints
            If (DGauge.Type = DPG4091 Or DGauge.Type = DPG4091W) And Not DontProcessCustom Then
                ' Reverse path: divide by the factor, then convert from sensor units to FromUnits.
                ' So 29.008 / 2 = 14.504, and 14.504 × 0.068948 gives back about 1.00002.
                If MsgBox("Convert output scaling and alarm values from custom units to " & DPGUnits(FromUnits) & _
                    "?", MsgBoxStyle.YesNo, "Unit Conversion") = MsgBoxResult.Yes Then
                    UnitConversionFlag = True
                    Dim CustomFactor As Single = Convert.ToSingle(updnCustomFactor.Value, CultureInfo.InvariantCulture)
                    SensorLowNumeric.Value = DPG409UnitConvert.ConvertFromCustomUnits(SensorLowNumeric.Value, FromUnits, CustomFactor, OldUnits)
                    SensorHighNumeric.Value = DPG409UnitConvert.ConvertFromCustomUnits(SensorHighNumeric.Value, FromUnits, CustomFactor, OldUnits)
                    AnalogSetpointLowNumeric.Value = DPG409UnitConvert.ConvertFromCustomUnits(AnalogSetpointLowNumeric.Value, FromUnits, CustomFactor, OldUnits)
                    updnAASPHigh.Value = DPG409UnitConvert.ConvertFromCustomUnits(updnAASPHigh.Value, FromUnits, CustomFactor, OldUnits)
                    Dim Deadband As Single = DPG409UnitConvert.ConvertFromCustomUnits(Convert.ToSingle(lblDB.Text, CultureInfo.InvariantCulture), FromUnits, CustomFactor, OldUnits)
                    DisplayDeadband(Deadband)
                    UnitConversionFlag = False
                End If
            End If
        End If

        ' Runs last so the equations and deadband use the new units state and any converted
        ' values.
        If FormLoaded Then
            UpdateXferFunctions()
            PerformDeadbandChange()
        End If
    End Sub

    Private Sub cboUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboUnits.SelectedIndexChanged
        ' Without custom units the combo gives the process units, as chkCustom's off branch does.
        ' Clearing the items leaves no selection.
        If DGauge.CustomEnable <> "1" And cboUnits.SelectedIndex >= 0 Then
            DGauge.ProcessUnits = cboUnits.SelectedIndex
            ' FromUnits is the source unit for the next conversion in chkCustom_CheckedChanged.
            FromUnits = cboUnits.SelectedIndex
            lblSLUnits.Text = cboUnits.SelectedItem.ToString
            lblSHUnits.Text = cboUnits.SelectedItem.ToString
            lblDBUnits.Text = cboUnits.SelectedItem.ToString
            lblHAUnits.Text = cboUnits.SelectedItem.ToString
            lblLAUnits.Text = cboUnits.SelectedItem.ToString
            If FormLoaded Then
                UpdateXferFunctions()
                ' While loading, the deadband is loaded after the units.
                If Not IsLoadingControls Then PerformDeadbandChange()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selecting all lets the user overwrite the whole unit name on entry.
    ''' </summary>
    Private Sub txtUnitCustom_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtUnitCustom.GotFocus
        txtUnitCustom.SelectAll()
    End Sub

    Private Sub txtUnitCustom_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUnitCustom.TextChanged
        ' CustomText is stored even when custom units are off; the labels change only when they
        ' are on.
        DGauge.CustomText = txtUnitCustom.Text
        If DGauge.CustomEnable = "1" Then
            lblSLUnits.Text = txtUnitCustom.Text
            lblSHUnits.Text = txtUnitCustom.Text
            lblDBUnits.Text = txtUnitCustom.Text
            lblHAUnits.Text = txtUnitCustom.Text
            lblLAUnits.Text = txtUnitCustom.Text
        End If
        If FormLoaded Then
            UpdateXferFunctions()
        End If
    End Sub

    Private Sub updnCustomFactor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles updnCustomFactor.GotFocus
        ' Snapshot taken when editing starts; the value handler divides by it to undo the previous
        ' factor.
        oldConvFactor = updnCustomFactor.Value
    End Sub

    Private Sub updnCustomFactor_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles updnCustomFactor.ValueChanged, updnCustomFactor.Scroll
        ' A zero factor would make the next rescale divide by zero. Setting 1 raises ValueChanged
        ' again and that nested call does the rescaling, so this call stops.
        If (updnCustomFactor.Value = 0) Then
            updnCustomFactor.Value = 1
            Exit Sub
        End If

        ' If MainStep = ReadAndDisplay then utilize code below.
        If MainStep = MainSteps.ReadAndDisplay Then
            ' Rescaling happens only for edits after load; loading and DontProcessCustom skip it
            ' and leave oldConvFactor unchanged.
            If FormLoaded And Not DontProcessCustom And Not IsLoadingControls Then
                newConvFactor = updnCustomFactor.Value
                ' Stored before PerformDeadbandChange, which multiplies by DGauge.CustomFactor.
                DGauge.CustomFactor = updnCustomFactor.Value.ToString(CultureInfo.InvariantCulture)

                'Adjust Data
                UnitConversionFlag = True
                ' Each value is taken out of the old factor and into the new one: with old 2 and
                ' new 3, a scale high of 50 becomes 50 / 2 × 3 = 75.
                SensorLowNumeric.Value = SensorLowNumeric.Value / oldConvFactor * newConvFactor
                SensorHighNumeric.Value = SensorHighNumeric.Value / oldConvFactor * newConvFactor
                AnalogSetpointLowNumeric.Value = AnalogSetpointLowNumeric.Value / oldConvFactor * newConvFactor
                updnAASPHigh.Value = updnAASPHigh.Value / oldConvFactor * newConvFactor
                PerformDeadbandChange()
                UnitConversionFlag = False
                ' Updated last, so a later change, even without a new focus event, rescales from
                ' this factor.
                oldConvFactor = newConvFactor
            End If
        End If

    End Sub

    Private Sub btnDefaultRF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDefaultRF.Click
        ' The values the designer gives the RF controls.
        updnChannel.Value = 12
        updnPanId.Value = 16
        updnSrcAddress.Value = 1
        updnDestAddress.Value = 0
        chkDisableRF.Checked = False
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user choices, not when code sets the index.
    ''' </summary>
    Private Sub cboSampleRate_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cboSampleRate.SelectionChangeCommitted
        Dim S As Integer
        ' Val reads the leading number of the item text, so "2" gives 16; text with no leading
        ' number gives 0.
        S = Val(cboSampleRate.SelectedItem) * 8
        DGauge.SampleRate = S.ToString
    End Sub

#End Region

#Region " Support Functions for Form "

    ''' <summary>
    ''' Rounds the alarm and scale spin boxes to the new decimal places and sets matching
    ''' increments. Each value is scaled into a Long, which rounds it, then divided back: 12.345
    ''' with 1 place becomes 123.45, then 123, then 12.3.
    ''' </summary>
    Private Sub UpdateStaticDecPlaces()
        Dim sldata, shdata As Long
        Dim custfact As Decimal

        If FormLoaded Then
            'Need to get the data values from current decimal places because Decimal Places may be different on Class so can't use class data.
            sldata = AnalogSetpointLowNumeric.Value * (10 ^ updnDecPlacesAlarm.Value)
            shdata = updnAASPHigh.Value * (10 ^ updnDecPlacesAlarm.Value)
            ' The deadband always keeps one decimal: 2.57 becomes 25.7, then 26, then 2.6.
            Dim db As Long = updnAADBand.Value * 10
            ' AnalogSetpointLowNumeric and updnAASPHigh respond to changes in decimal places related to the Alarm tab.
            ' The code below sets the correct decimal places, and sets the increments 
            AnalogSetpointLowNumeric.DecimalPlaces = updnDecPlacesAlarm.Value
            updnAASPHigh.DecimalPlaces = updnDecPlacesAlarm.Value
            updnAADBand.DecimalPlaces = 1
            ' The increment is one unit in the last shown place, for example 0.01 for 2 places.
            AnalogSetpointLowNumeric.Increment = 10 ^ -(updnDecPlacesAlarm.Value)
            updnAASPHigh.Increment = 10 ^ -(updnDecPlacesAlarm.Value)
            updnAADBand.Increment = 0.1D

            'Reload static controls such that they do not change due to curve fitting.
            AnalogSetpointLowNumeric.Value = sldata / 10 ^ updnDecPlacesAlarm.Value
            updnAASPHigh.Value = shdata / 10 ^ updnDecPlacesAlarm.Value
            updnAADBand.Value = db / 10

            ' Repeat for scale high and scale low
            sldata = SensorLowNumeric.Value * (10 ^ updnDecPlaces.Value)
            shdata = SensorHighNumeric.Value * (10 ^ updnDecPlaces.Value)
            ' The custom factor's display and increment follow the scale decimal places, but its
            ' value keeps all its decimals, so no value is rescaled by a rounded factor.
            custfact = updnCustomFactor.Value * (10 ^ updnDecPlaces.Value)
            SensorLowNumeric.DecimalPlaces = updnDecPlaces.Value
            SensorHighNumeric.DecimalPlaces = updnDecPlaces.Value
            SensorLowNumeric.Increment = 10 ^ -(updnDecPlaces.Value)
            SensorHighNumeric.Increment = 10 ^ -(updnDecPlaces.Value)
            updnCustomFactor.DecimalPlaces = updnDecPlaces.Value
            updnCustomFactor.Increment = 10 ^ -(updnDecPlaces.Value)

            'Reload static controls such that they do not change due to curve fitting.
            SensorLowNumeric.Value = sldata / 10 ^ updnDecPlaces.Value
            SensorHighNumeric.Value = shdata / 10 ^ updnDecPlaces.Value
            updnCustomFactor.Value = custfact / 10 ^ updnDecPlaces.Value
        End If
    End Sub

    ''' <summary>
    ''' Builds both transfer equations as linear maps between the output endpoints and the scale low
    ''' and high values. It stores Slope, Intercept and their inverses for UpdateCalculator.
    ''' </summary>
    Private Sub UpdateXferFunctions()
        Dim SLValue As Decimal = 0
        Dim SHValue As Decimal = 0
        Dim SLADC As Decimal = 0
        Dim SHADC As Decimal = 0
        Dim units As String = ""
        Dim Equation As String = ""
        Dim SlopeFormat As String = ""
        Dim InterceptFormat As String = ""

        ' An unknown OutputMode exits without touching the labels or the shared coefficients.
        Select Case DGauge.OutputMode
            Case "0" '4-20 mA manually load appropriate transfer curve
                SLADC = 4 ' 4mA
                SHADC = 20 ' 20mA
                units = "mA"
                lblSLL.Text = "4 mA ="
                lblSHL.Text = "20 mA ="
            Case "1" ' 0-5 V
                SLADC = 0  ' 0V
                SHADC = 5  ' 5V
                units = "V"
                lblSLL.Text = "0V ="
                lblSHL.Text = "5 V ="
            Case "2" ' 0-10 V
                SLADC = 0
                SHADC = 10
                units = "V"
                lblSLL.Text = "0 V ="
                lblSHL.Text = "10 V ="
            Case Else
                Exit Sub
        End Select

        SLValue = SensorLowNumeric.Value
        SHValue = SensorHighNumeric.Value

        ' Builds a format item such as "{0:F2}" from Notation and the decimal-place spinner.
        SlopeFormat = "{0:" + Notation + updnDecPlacesXfer.Value.ToString + "}"
        InterceptFormat = "{3:" + Notation + updnDecPlacesXfer.Value.ToString + "}"

        ' {2:+;–;+} uses the positive, negative and zero sections to print only a sign for
        ' argument 2. Argument 3 is its absolute value, so a negative intercept reads "– 25.00"
        ' rather than "+ -25.00".
        Equation = " = " + SlopeFormat + " × {1} {2:+;–;+} " + InterceptFormat
        ' For 4-20 mA with a scale of 0 to 100: Slope = 100 / 16 = 6.25 and Intercept = 100 − 6.25
        ' × 20 = −25, so 4 mA maps to 0. The inverse gives AltScaleSlope 0.16 and
        ' AltScaleIntercept 20 − 16 = 4.
        Slope = (SHValue - SLValue) / (SHADC - SLADC)
        Intercept = SHValue - (Slope * SHADC)
        AltScaleSlope = 1 / Slope
        AltScaleIntercept = SHADC - (AltScaleSlope * SHValue)

        ' With notation F and 2 places this yields e.g. "psi = 6.25 × mA – 25.00"; the second
        ' label swaps the units and uses the inverse coefficients.
        lblVMA2Unit.Text = lblSHUnits.Text + String.Format(Equation, Slope, units, Intercept, Math.Abs(Intercept))
        lblUnit2VMA.Text = units + String.Format(Equation, AltScaleSlope, lblSHUnits.Text, AltScaleIntercept, Math.Abs(AltScaleIntercept))
        ' The calculator uses the new coefficients at once.
        UpdateCalculator()
    End Sub

    ''' <summary>
    ''' Applies the stored coefficients to the two text boxes, so it relies on UpdateXferFunctions
    ''' having set them.
    ''' </summary>
    Private Sub UpdateCalculator()
        Dim SLADC As Decimal = 0
        Dim SHADC As Decimal = 0
        Dim units As String = ""

        If DGauge.OutputMode = "0" Then
            units = "mA"
        Else
            units = "V"
        End If
        ' Filling an empty box with "0" raises TextChanged, which re-enters here once after load;
        ' the nested call finds both boxes filled.
        If txtUnit2VMA.Text = "" Then
            txtUnit2VMA.Text = "0"
        End If
        If txtVMA2Unit.Text = "" Then
            txtVMA2Unit.Text = "0"
        End If

        Try
            ' Val gives 0 for text with no leading number. With the example coefficients, 50 in
            ' txtUnit2VMA gives 50 × 0.16 + 4 = 12.
            SLADC = Val(txtUnit2VMA.Text) * AltScaleSlope + AltScaleIntercept
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        Try
            ' SHADC here receives the engineering-unit value: 12 in txtVMA2Unit gives 12 × 6.25 −
            ' 25 = 50.
            SHADC = Val(txtVMA2Unit.Text) * Slope + Intercept
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
        ' The unit result shows one decimal and the output result three, each right-aligned in 10
        ' characters.
        lblVMA2UnitResult.Text = units + String.Format(" = {0,10:f1} ", SHADC) + lblSHUnits.Text
        lblUnit2VMAResult.Text = lblSHUnits.Text + String.Format(" = {0,10:f3} ", SLADC) + units
    End Sub
#End Region

    Public Sub DebugPrintHexString(ByVal SourceString As String)
        For Each tempChar As Char In SourceString

        Next
    End Sub

    ''' <summary>
    ''' Holds gauge settings as strings, apart from the integer Type.
    ''' </summary>
    Public Structure DGaugeProperties
        Public [Type] As Integer
        Public Name As String
        Public Usage As String
        Public Firmware As String
        Public TcType As String
        Public RTDType As String
        Public Interval As String
        Public Wire As String
        Public Range As String
        Public RangeLow As String
        Public RangeHigh As String
        Public CustomEnable As String
        Public CustomText As String
        Public CustomFactor As String
        Public SampleRate As String
        Public USBSerialNumber As String
        Public Input As String
        Public ShowDecimalPoint As String
        Public DecimalPlaces As String
        Public KeyPadUnLocked As String
        Public BarGraphVisible As String
        Public BackLtTimeEP As String
        Public BackLtTimeNoEP As String
        Public BacklightInt As String
        Public AlarmMode As String
        Public DisplayAlarmMode As String
        Public AlarmSPHigh As String
        Public AlarmSPLow As String
        Public AlarmDeadband As String
        Public ScaleLow As String
        Public ScaleHigh As String
        Public ProcessUnits As String
        Public OutputMode As String
        Public WirelessEnable As String
        Public CalOffset As String
        Public TxChannel As String
        Public RfSrcAddress As String
        Public RfDestAddress As String
        Public RfXscAddress As String
        Public RfXb24PanId As String
        Public RfXscPanId As String
        Public RfXb24Channel As String
        Public RfXscChannel As String
    End Structure

    ''' <summary>
    ''' ReadAndDisplay is the only step in which updnCustomFactor_ValueChanged rescales values.
    ''' </summary>
    Public Enum MainSteps As Integer
        Welcome = 0
        Connect = 1
        Verify = 2
        EstablishLink = 3
        ReadAndDisplay = 4
        Calibration = 5
        Finish = 6
    End Enum

    ''' <summary>
    ''' DGauge.Type as waitfor_enq returns it: RTD, thermocouple (ADC) and pressure (PROC) gauges,
    ''' each followed by its wireless model.
    ''' </summary>
    Public Enum GaugeTypes As Integer
        MODBUS_RTD = 1
        MODBUS_RTD_WIRELESS = 2
        MODBUS_ADC = 3
        MODBUS_ADC_WIRELESS = 4
        PROC = 5
        PROC_WIRELESS = 6
    End Enum

    ''' <summary>
    ''' The temperature ProcessUnits that send Celsius values: °C and kelvin.
    ''' </summary>
    Public Enum DeviceProcessUnits As Integer
        degC = 0
        degK = 2
    End Enum

    ''' <summary>
    ''' CalMode is 0 to 3 once chosen (skip, single point, two point, restore).
    ''' </summary>
    Public Enum CalModes As Integer
        Undefined = -1
    End Enum

    Public Enum CalSteps As Integer
        Start = 0
    End Enum

End Class

''' <summary>
''' Converts pressure values among six unit indexes with a shared factor table. It also converts to
''' or from custom units by passing through the sensor's units and a custom factor.
''' </summary>
Public Class DPG409UnitConvert
    ''' <summary>
    ''' Names six units, matching NumUnits; the functions take plain Integer indexes rather than
    ''' this enum.
    ''' </summary>
    Enum Units
        PSI
        inH20
        inHg
        hPa
        bar
        mb
    End Enum

    Private Const NumUnits As Integer = 6


    ''' <summary>
    ''' The row is the source index and the column the target, as ConvertUnits reads it, and
    ''' multiplying by the entry converts. The diagonal is 1, and indexes 3 and 5 have equal rows
    ''' and columns, so they convert alike.
    ''' </summary>
    Private Shared ReadOnly ConversionFactors(,) As Single

    ''' <summary>
    ''' Runs once before the first shared member is used, so the table is filled before any
    ''' conversion; ReDim on the ReadOnly field is allowed only here.
    ''' </summary>
    Shared Sub New()  ' Shared constructor to set up static variables
        ReDim ConversionFactors(NumUnits - 1, NumUnits - 1)
        ConversionFactors(0, 0) = 1.0
        ConversionFactors(0, 1) = 27.681
        ConversionFactors(0, 2) = 2.0418
        ConversionFactors(0, 3) = 68.948
        ConversionFactors(0, 4) = 0.068948
        ConversionFactors(0, 5) = 68.948
        ConversionFactors(1, 0) = 0.036126
        ConversionFactors(1, 1) = 1.0
        ConversionFactors(1, 2) = 0.073762
        ConversionFactors(1, 3) = 2.4908
        ConversionFactors(1, 4) = 0.0024908
        ConversionFactors(1, 5) = 2.4908
        ConversionFactors(2, 0) = 0.48977
        ConversionFactors(2, 1) = 13.557
        ConversionFactors(2, 2) = 1.0
        ConversionFactors(2, 3) = 33.769
        ConversionFactors(2, 4) = 0.033769
        ConversionFactors(2, 5) = 33.769
        ConversionFactors(3, 0) = 0.014504
        ConversionFactors(3, 1) = 0.40147
        ConversionFactors(3, 2) = 0.029613
        ConversionFactors(3, 3) = 1.0
        ConversionFactors(3, 4) = 0.001
        ConversionFactors(3, 5) = 1.0
        ConversionFactors(4, 0) = 14.504
        ConversionFactors(4, 1) = 401.47
        ConversionFactors(4, 2) = 29.613
        ConversionFactors(4, 3) = 1000.0
        ConversionFactors(4, 4) = 1.0
        ConversionFactors(4, 5) = 1000.0
        ConversionFactors(5, 0) = 0.014504
        ConversionFactors(5, 1) = 0.40147
        ConversionFactors(5, 2) = 0.029613
        ConversionFactors(5, 3) = 1.0
        ConversionFactors(5, 4) = 0.001
        ConversionFactors(5, 5) = 1.0
    End Sub

    ''' <summary>
    ''' Returns 0 when either index is 6 or more. Example: ConvertUnits(2, 1, 0) = 2 × 0.036126 =
    ''' 0.072252.
    ''' </summary>
    Public Shared Function ConvertUnits(ByVal input As Single, ByVal fromUnits As Integer, ByVal toUnits As Integer) As Single
        Dim output As Single = 0.0
        If fromUnits < NumUnits And toUnits < NumUnits Then
            output = input * ConversionFactors(fromUnits, toUnits)
        End If
        Return output
    End Function

    ''' <summary>
    ''' Converts to sensor units, then multiplies by the factor. A fromUnits of 6 or more gives 0,
    ''' and so does a SensorUnits that ConvertUnits rejects.
    ''' </summary>
    Public Shared Function ConvertToCustomUnits(ByVal input As Single, ByVal fromUnits As Integer, _
                            ByVal conversionFactor As Single, ByVal SensorUnits As Integer) As Single
        Dim output As Single = 0.0
        If (fromUnits < NumUnits) Then
            ' input is the current slope of the staging function.
            ' Use conversion to temporarily get input into sensor units.
            ' SensorUnits is used as a table index.
            Dim SensorValue As Single = ConvertUnits(input, fromUnits, SensorUnits)

            ' Convert the input to the custom factor so slope is recalculated in custom units.
            output = SensorValue * conversionFactor
        End If
        Return output
    End Function

    ''' <summary>
    ''' Inverse of ConvertToCustomUnits: divides out the factor, then converts from SensorUnits to
    ''' toUnits. Round trips match only to the table's precision.
    ''' </summary>
    Public Shared Function ConvertFromCustomUnits(ByVal input As Single, ByVal toUnits As Integer, _
                            ByVal conversionFactor As Single, ByVal SensorUnits As Integer) As Single
        Dim output As Single = 0.0
        If (toUnits < NumUnits) Then
            ' input is the current slope of the staging function in custom units.
            ' Use the sensor units to convert to the new process units.
            output = ConvertUnits(input / conversionFactor, SensorUnits, toUnits)
        End If
        ConvertFromCustomUnits = output
    End Function

End Class
