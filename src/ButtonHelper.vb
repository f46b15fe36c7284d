''' <summary>
''' Every style makes the button flat with a coloured border. They differ only in border colour and
''' width, background and font.
''' </summary>
Public Class ButtonHelper

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    Updates a button to be a success button
    ''
    ''   Parameters: A button
    ''
    ''   Returns:    nil
    ''
    ''   Added:      30 April 2014
    ''-----------------------------------------------------------------------
    Shared Sub UpdateSuccessButtonStyle(ByRef button As Windows.Forms.Button)
        ' The FlatAppearance border settings only take effect while FlatStyle is Flat or Popup, so
        ' this must stay Flat.
        button.FlatStyle = Windows.Forms.FlatStyle.Flat
        button.FlatAppearance.BorderSize = 3
        button.FlatAppearance.BorderColor = Drawing.Color.YellowGreen
        button.BackColor = Drawing.Color.AliceBlue
        ' The size is in points. A new Font is created on every call, and if "Sans Serif" is not
        ' installed the Font constructor falls back to a default family.
        button.Font = New Drawing.Font("Sans Serif", 10)
    End Sub

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    Updates a button to be a cancel button
    ''
    ''   Parameters: A button
    ''
    ''   Returns:    nil
    ''
    ''   Added:      30 April 2014
    ''-----------------------------------------------------------------------
    Shared Sub UpdateCancelButtonStyle(ByRef button As Windows.Forms.Button)
        button.FlatStyle = Windows.Forms.FlatStyle.Flat
        button.FlatAppearance.BorderSize = 3
        ' The border and background use the same colour, so the border blends into the button.
        button.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        button.BackColor = System.Drawing.SystemColors.ActiveCaption
        button.Font = New Drawing.Font("Sans Serif", 10)
    End Sub

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    Updates a button to be a general button
    ''
    ''   Parameters: A button
    ''
    ''   Returns:    nil
    ''
    ''   Added:      30 April 2014
    ''-----------------------------------------------------------------------
    Shared Sub UpdateGeneralButtonStyle(ByRef button As Windows.Forms.Button)
        button.FlatStyle = Windows.Forms.FlatStyle.Flat
        button.FlatAppearance.BorderSize = 3
        button.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        button.BackColor = Drawing.Color.AliceBlue
        button.Font = New Drawing.Font("Sans Serif", 10)
    End Sub

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    Updates a button to be a general small button
    ''
    ''   Parameters: A button
    ''
    ''   Returns:    nil
    ''
    ''   Added:      30 April 2014
    ''-----------------------------------------------------------------------
    Shared Sub UpdateGeneralSmallButtonStyle(ByRef button As Windows.Forms.Button)
        ' Unlike the other styles, this keeps the button's current font and uses a 2-pixel border.
        button.FlatStyle = Windows.Forms.FlatStyle.Flat
        button.FlatAppearance.BorderSize = 2
        button.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        button.BackColor = Drawing.Color.AliceBlue
    End Sub

End Class
