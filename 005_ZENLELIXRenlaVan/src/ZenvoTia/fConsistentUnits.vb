Namespace Global.ZENLELIX.ZenvoTia

    ''' <summary>
    ''' Dialog that picks a consistent set of force, length and temperature units. OK writes the
    ''' choice into the units given to the constructor; Cancel leaves them as they were.
    ''' </summary>
    Public Class fConsistentUnits
        Inherits fFormBaseZero

        ''' <summary>
        ''' The caller's own units object; OK writes the chosen units straight into it, so the
        ''' caller sees the result through its reference.
        ''' </summary>
        Private ReadOnly m_Units As cConsistentUnits
        Friend WithEvents cmbForce As New ComboBox
        Friend WithEvents cmbLength As New ComboBox
        Friend WithEvents cmbTemperature As New ComboBox
        Friend WithEvents cmdOK As New Button
        Friend WithEvents cmdCancel As New Button

        ''' <summary>
        ''' model only feeds the read-only database-units label; units gives the starting selection
        ''' of each combo box.
        ''' </summary>
        Sub New(model As cObjectModel, units As cConsistentUnits)
            m_Units = units

            Text = "Consistent Units"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Drawing.Size(300, 175)

            Dim lblDatabase As New Label With {
                .Text = "Database units:" & Space(2) & model.DatabaseUnits.Force.ToString() & ", " &
                        model.DatabaseUnits.Length.ToString() & ", " & model.DatabaseUnits.Temperature.ToString(),
                .Location = New Drawing.Point(12, 12), .AutoSize = True}
            Controls.Add(lblDatabase)
            ' Rows sit 30 pixels apart below the label at 12, leaving the buttons at 138 clear.
            AddUnitsRow("Force", cmbForce, GetType(cUnits.eForce), units.Force, 40)
            AddUnitsRow("Length", cmbLength, GetType(cUnits.eLength), units.Length, 70)
            AddUnitsRow("Temperature", cmbTemperature, GetType(cUnits.eTemperature), units.Temperature, 100)

            cmdOK.Text = "OK"
            cmdOK.Location = New Drawing.Point(112, 138)
            cmdCancel.Text = "Cancel"
            cmdCancel.Location = New Drawing.Point(200, 138)
            ' Cancel closes the dialog through its DialogResult alone, so no handler runs, m_Units
            ' is untouched and FormCancelled stays True from OnLoad.
            cmdCancel.DialogResult = DialogResult.Cancel
            Controls.Add(cmdOK)
            Controls.Add(cmdCancel)
            ' Enter runs cmdOK_Click, just like clicking OK.
            AcceptButton = cmdOK
            CancelButton = cmdCancel
        End Sub

        Private Sub AddUnitsRow(caption As String, combo As ComboBox, enumType As Type, value As [Enum], top As Integer)
            Controls.Add(New Label With {.Text = caption, .Location = New Drawing.Point(12, top + 3), .AutoSize = True})
            ' For example, caption "Force" names the combo "cmbForce".
            combo.Name = "cmb" & caption
            combo.DropDownStyle = ComboBoxStyle.DropDownList
            combo.Location = New Drawing.Point(112, top)
            combo.Width = 163
            ' Items are the enum member names, for eForce lb, kip, N, kN, kgf and tonf, so
            ' cmdOK_Click can parse them back.
            For Each enumName In [Enum].GetNames(enumType)
                combo.Items.Add(enumName)
            Next enumName
            ' Selection works by matching the member's name string against the items.
            combo.SelectedItem = value.ToString()
            Controls.Add(combo)
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
            ' Each selected name maps back to its member, such as "kN" to eForce.kN.
            m_Units.Force = CType([Enum].Parse(GetType(cUnits.eForce), CStr(cmbForce.SelectedItem)), cUnits.eForce)
            m_Units.Length = CType([Enum].Parse(GetType(cUnits.eLength), CStr(cmbLength.SelectedItem)), cUnits.eLength)
            m_Units.Temperature = CType([Enum].Parse(GetType(cUnits.eTemperature), CStr(cmbTemperature.SelectedItem)), cUnits.eTemperature)
            ' Only this path clears FormCancelled, so the caller can tell OK from any other close.
            FormCancelled = False
            DialogResult = DialogResult.OK
            Close()
        End Sub

    End Class

End Namespace
