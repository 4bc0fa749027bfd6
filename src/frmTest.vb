' A test form whose buttons drive TELTANORStatusStripManager through both its shared methods,
' which take the form on each call, and an instance created with this form. Buttons 2 to 5 set the
' status message and the usersec string each way, button 6 lays out the strips in both-strip
' update mode, and button 7 changes the upper strip's z-order. The managers are built as field
' initializers, so they exist as soon as the form is constructed and before any button runs.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Public Class frmTest

  Dim MyForm As Form
  Dim _SSManager As New TELTANORStatusStripManager(Me)
  ''' <summary>
  ''' Same form as _SSManager, but with the bottom strip mode.
  ''' </summary>
  Dim _BottomSSManager As New TELTANORStatusStripManager(Me, TELTANORStatusStripMode.QSBottomMode)
  ''' <summary>
  ''' Bottom mode again, this time with the add data mode as well.
  ''' </summary>
  Dim _BottomAddSSManager As New TELTANORStatusStripManager(Me, TELTANORStatusStripMode.QSBottomMode, DATA_FORM_MODE.QAdd)

  Private Sub TeltanorCommandButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeltanorCommandButton1.Click

  End Sub

  Private Sub TeltanorCommandButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeltanorCommandButton2.Click
    ' Shared calls name the form on every call; the instance calls below use the form _SSManager
    ' was built with.
    TELTANORStatusStripManager.setStatusMessage(Me, "message Set by static call")
  End Sub

  Private Sub TeltanorCommandButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeltanorCommandButton3.Click
    _SSManager.setStatusMessage("message set by instance call")
  End Sub

  Private Sub TeltanorCommandButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeltanorCommandButton4.Click
    TELTANORStatusStripManager.setUsersecString(Me, "usersec Set by static call")
  End Sub

  Private Sub TeltanorCommandButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeltanorCommandButton5.Click
    _SSManager.setUsersecString("usersec message set by instance call")
  End Sub

  Private Sub TeltanorCommandButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeltanorCommandButton6.Click
    ' Configures the form for both strips in update mode, through the shared entry point rather
    ' than any of the three fields.
    TELTANORStatusStripManager.SetUpStatusStrips(Me, TELTANORStatusStripMode.QSBothMode, DATA_FORM_MODE.QUpdate)

  End Sub

  Private Sub TeltanorCommandButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeltanorCommandButton7.Click
    ' Looking a control up by key returns Nothing when no child has that name, so this throws
    ' until a control named TELTANORStandardUpperStatusStrip is on the form. BringToFront changes
    ' its z-order and therefore its docking order among siblings.
    Me.Controls("TELTANORStandardUpperStatusStrip").BringToFront()
  End Sub

End Class
