Imports LibUsbDotNet
Imports System.Windows.Forms
Imports System.Text

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Security.Cryptography

Imports Timing.HexFileTools


Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the GroupBox4 title and all fifteen labels, Label33 to Label47, from the string table.
    ''' CheckedChanged fires when RadioButton4 is cleared as well as when it is set, so this handler
    ''' runs on both changes. When both this handler and ApplyPartialLabelTexts run, the labels keep
    ''' the texts of whichever ran last.
    ''' </summary>
    Private Sub ApplyFullLabelTexts(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        GroupBox4.Text = Resources2.StringTable.GetString(4908)
        Label33.Text = Resources2.StringTable.GetString(4936)
        Label34.Text = Resources2.StringTable.GetString(4966)
        Label35.Text = Resources2.StringTable.GetString(4996)
        Label36.Text = Resources2.StringTable.GetString(5026)
        Label37.Text = Resources2.StringTable.GetString(5056)
        Label38.Text = Resources2.StringTable.GetString(5086)
        Label39.Text = Resources2.StringTable.GetString(5116)
        Label40.Text = Resources2.StringTable.GetString(5146)
        Label41.Text = Resources2.StringTable.GetString(5176)
        Label42.Text = Resources2.StringTable.GetString(5206)
        Label43.Text = Resources2.StringTable.GetString(5240)
        Label44.Text = Resources2.StringTable.GetString(5274)
        Label45.Text = Resources2.StringTable.GetString(5308)
        Label46.Text = Resources2.StringTable.GetString(5342)
        Label47.Text = Resources2.StringTable.GetString(5376)
    End Sub

    ''' <summary>
    ''' Fills only the title and Label33 to Label37 from the string table. Like the handler above,
    ''' it runs on every CheckedChanged of RadioButton3, whether the button was set or cleared.
    ''' </summary>
    Private Sub ApplyPartialLabelTexts(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        GroupBox4.Text = Resources2.StringTable.GetString(4352)
        Label33.Text = Resources2.StringTable.GetString(4786)
        Label34.Text = Resources2.StringTable.GetString(5410)
        Label35.Text = Resources2.StringTable.GetString(5444)
        Label36.Text = Resources2.StringTable.GetString(5478)
        Label37.Text = Resources2.StringTable.GetString(5512)
        ' Label38 to Label47 are emptied so no text set by ApplyFullLabelTexts stays visible under
        ' the shorter set of five labels.
        Label38.Text = ""
        Label39.Text = ""
        Label40.Text = ""
        Label41.Text = ""
        Label42.Text = ""
        Label43.Text = ""
        Label44.Text = ""
        Label45.Text = ""
        Label46.Text = ""
        Label47.Text = ""
    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter
    End Sub

End Class
