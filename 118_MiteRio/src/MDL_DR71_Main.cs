/*
 * Starts the DR71 inquiry: initializes FK01 under this program ID, logs startup, runs the form,
 * then finalizes; any error text is shown once in a message box.
 */
using System;
using System.Windows.Forms;

namespace MiteRio
{
    // Start of FkHb_DR71 (入金更新履歴照会), in the style of the VB parts' Mains.
    static class MDL_DR71_Main
    {
        public const string C_PG_ID = "DR71";

        [STAThread]
        static void Main()
        {
            string sErrMsg = "";
            try
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                FK01.gstrPgID = C_PG_ID;
                if (FK01.FK01_Initialize(true, ref sErrMsg) != 0) return;

                FK01.FK01_WriteOpeLog("起動", "");

                FRM_DR71_001 newFrm = new FRM_DR71_001();
                // A form whose constructor already set Abort is disposed without being run.
                if (newFrm.DialogResult == DialogResult.Abort)
                    newFrm.Dispose();
                else
                    Application.Run(newFrm);

                // Reached only on the normal path, so a failed initialization or an exception
                // skips finalization.
                FK01.FK01_Finalize();
            }
            catch (Exception ex)
            {
                sErrMsg = ex.Message;
            }
            finally
            {
                // Also runs after the early return, so the message that FK01_Initialize wrote into
                // sErrMsg still appears.
                if (sErrMsg != "")
                    MessageBox.Show(sErrMsg, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }
}
