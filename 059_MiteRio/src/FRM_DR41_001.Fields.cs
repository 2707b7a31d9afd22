/*
 * Declares the controls and state fields of the FRM_DR41_001 form and releases its component
 * container on disposal. The controls fall into a key group, a header group of titled labels, a
 * body group holding a FarPoint spread sheet with a totals label, and a history panel with first,
 * previous, next and last buttons. Alongside them sit the screen mode, a list of header records
 * with an integer position, bold and regular fonts, two row colours, and a delegate for the
 * AfterBgwKick event.
 */
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    [DesignerGenerated]
    public partial class FRM_DR41_001 : FRM_COM01_001
    {
        /// <summary>
        /// Container for designer-created components; Dispose releases it and everything it holds
        /// in one call.
        /// </summary>
        private IContainer components;
        private Ani_ProgressRev _Ani_ProgressRev1;
        private GroupBox _grpKey;
        private Panel _pnlKey;
        private Label _lblDenNo_Title;
        private Ctl_GcColorText _txtDenNo;
        private GroupBox _grpHd;
        private Panel _pnlHd;
        private Panel _pnlHdLine_1;
        private Label _lblDenYmd_Title;
        private Panel _pnlHdLine_2;
        private Label _lblTanRm;
        private Label _lblTanto_Title;
        private Label _lblJigyouRm;
        private Label _lblJigyou_Title;
        private Panel _pnlHdLine_3;
        private Label _lblTekiyou_Title;
        private Panel _pnlSetumei;
        private Label _lblSetumei;
        private GroupBox _grpBd;
        private Panel _pnlBd_Total;
        private Label _lblGokeiSur;
        private Label _lblSurSum_Title;
        private Panel _pnlBd_Spd;
        private FarPoint.Win.Spread.FpSpread _spd1;
        private FarPoint.Win.Spread.SheetView _spd1_Main;
        private Panel _pnlRireki;
        private Button _btnMoveFirst;
        private Button _btnMovePrevious;
        private Label _Label2;
        private Label _lblRirekiPos;
        private Label _lblInpManRm;
        private Label _Label1;
        private Label _lblRirekiCnt;
        private Label _lblLogFl;
        private Label _lblMntYmd;
        private Button _btnMoveLast;
        private Button _btnMoveNext;
        private Label _lblNyuSoukoCd;
        private Label _lblDenYmd;
        private Label _lblTanCd;
        private Label _lblTekiNm2;
        private Label _lblTekiNm1;
        private Label _lblTekiCd;
        private Label _lblNotice;
        private Label _lblNyuSoukoRm;
        private Label _lblNyuSouko_Title;
        private Label _lblSyuSoukoRm;
        private Label _lblSyuSouko_Title;
        private Label _lblSyoriKbn;
        private Label _Label3;
        private Label _lblSyuSoukoCd;
        private DropDownButton _DropDownButton1;
        private GcShortcut _GcShortcut1;
        private Label _lblIdoSoukoRm;
        private Label _lblIdoSoukoCd;
        private Label _lblIdoSouko_Title;
        private Label _lblInYmd;
        private Label _lblOutYmd;
        private Label _lblInYmd_Title;
        private Label _lblOutYmd_Title;
        private Label _lblMntPgId;
        private Label _lblMntPcNm;
        private const int C_SPD_DANSUU_ONELINE = 2;
        /// <summary>
        /// Each style-name string is distinct, so any of them can serve as a lookup key without
        /// colliding with another.
        /// </summary>
        private const string C_STYLENAME_CHK = "styChk";
        private const string C_STYLENAME_TEXT = "styText";
        private const string C_STYLENAME_TEXT_MID = "styTextMid";
        private const string C_STYLENAME_TEXT_RIGHT = "styTextRight";
        private const string C_STYLENAME_YMD = "styYmd";
        private const string C_STYLENAME_KIN = "styKin";
        private const string C_STYLENAME_INTEGER = "styNum";
        private const string C_STYLENAME_INTEGER_HIDE_ZERO = "styNum_HideZero";
        private const string C_STYLENAME_SUR = "stySur";
        private const string C_STYLENAME_JUR = "styJur";
        private const string C_STYLENAME_TANKA = "styTanka";
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        private Color m_SpdRowBakcColor_Upper;
        private Color m_SpdRowBakcColor_Lower;
        private FRM_DR41_001.MyMode m_Mode;
        private bool m_bAutoDenpyoBox;
        private int m_nDataNo;
        private int m_Yobidasimoto_Handle;
        private List<FRM_DR41_001.typHd> m_Rireki;
        private int m_nRirekiPos;
        private Font m_fntBold;
        private Font m_fntUnBold;
        /// <summary>
        /// Delegate field that stores the handlers subscribed to the AfterBgwKick event; it stays
        /// null until a handler is added.
        /// </summary>
        private FRM_DR41_001.AfterBgwKickEventHandler AfterBgwKickEvent;

        /// <summary>
        /// This attribute tells the debugger to treat the method as non-user code, so with Just My
        /// Code enabled it is stepped over.
        /// </summary>
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // Managed components are released only when disposing is true, that is, on an explicit
            // Dispose rather than finalization; the null check covers a form whose container was
            // never created.
            if (disposing && this.components != null)
                this.components.Dispose();
            // The base call always runs, even when components is null, so FRM_COM01_001 and the
            // underlying Form still release their own resources.
            base.Dispose(disposing);
        }
    }
}
