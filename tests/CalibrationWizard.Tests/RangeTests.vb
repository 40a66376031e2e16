Imports System.Reflection

Public Class RangeTests

    <Fact>
    Public Sub TheRangesUnitWordIndexesThePressureUnitsWhateverItsCase()
        Dim RangeToUnits As MethodInfo = GetType(CalibrationWizardForm).GetMethod("RangeToUnits", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using Form As New CalibrationWizardForm()
            ' RangeToUnits is private, so it is called by reflection; the unit word is matched in
            ' any case, MBARA gives 5, and a temperature range or empty text gives 0, the index of
            ' PSI.
            Assert.Equal({0, 4, 1, 5, 0, 0},
                         {"0 to 100 PSIG", "0 to 2 BARG", "0 to 30 in-h2oA", "0 to 500 MBARA", "-200 to 850 C", ""}.Select(Function(Range) CInt(RangeToUnits.Invoke(Form, {Range}))).ToArray())
        End Using
    End Sub

End Class
