' When the form closes, this exports all CoreMotion configuration parameters to an XML file under
' AppDataPath, logs the outcome and clears MyLoad.
Imports Microsoft.Extensions.Logging
Imports GALVANO.PLC
Namespace GALVANO
Partial Public Class WmxDMCForm
    Inherits GALVANO.PLCForm

    Private Sub WmxDMCForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Export Parameter setting.
        Dim rtn As Int32 = Wmx_ControlerBase.CoreMotion.Config.GetAndExportAll(AppDataPath & "/XML/CoreMotionParameters.xml")
        ' ErrProcess receives the export return code. A True result is logged as a successful save
        ' and False as a failure, and MyLoad is cleared in both cases.
        If Wmx_ControlerBase.ErrProcess(Wmx_ControlerBase.ErrModule.CoreMotion, "Config.GetAndExportAll()", rtn, False, "CoreMotionParameters_XML", "Export CoreMotion parameters failed", 13) Then
            Logger.LogInformation("Modules_XML Saved successfully  >>>  {number01}", "CoreMotionParameters_XML")
        Else
            Logger.LogInformation("Modules_XML Saved failed  >>>    {number01}", "CoreMotionParameters_XML")
        End If
        'Close
        MyLoad = False
    End Sub
End Class
End Namespace
