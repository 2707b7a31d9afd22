/*
 * Lays out a form showing one slip's header labels, a detail grid, a total, and buttons for
 * stepping through history entries.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;
using FarPoint.Win.Spread.CellType;
using MiteRio;

namespace MiteRio
{
    public partial class FRM_DR71_001 : FRM_COM01_001
    {
        #region << Windows フォーム デザイナで生成されたコード >>

        /// <summary>
        /// Each container's layout is suspended before its children are added and resumed at the
        /// end, so docking is worked out once.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType1 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType2 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType3 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType4 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType5 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType6 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.CheckBoxCellType CheckBoxCellType1 = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType7 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType8 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType9 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType10 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.NumberCellType NumberCellType1 = new FarPoint.Win.Spread.CellType.NumberCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType11 = new FarPoint.Win.Spread.CellType.TextCellType();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_DR71_001));
            this.Ani_ProgressRev1 = new MiteRio.Ani_ProgressRev();
            this.grpKey = new System.Windows.Forms.GroupBox();
            this.pnlKey = new System.Windows.Forms.Panel();
            this.pnlNyuDenSyuFl = new System.Windows.Forms.Panel();
            this.radNyuDenSyuFl_MaeFuri = new MiteRio.Ctl_ColorRadio();
            this.radNyuDenSyuFl_Maeuke = new MiteRio.Ctl_ColorRadio();
            this.radNyuDenSyuFl_Normal = new MiteRio.Ctl_ColorRadio();
            this.lblNyuDenSyuFl_Title = new System.Windows.Forms.Label();
            this.lblTokskCd = new System.Windows.Forms.Label();
            this.lblTokskNm = new System.Windows.Forms.Label();
            this.lblToksk_Title = new System.Windows.Forms.Label();
            this.txtDenNo = new MiteRio.Ctl_GcColorText(this.components);
            this.DropDownButton1 = new GrapeCity.Win.Editors.DropDownButton();
            this.lblDenNo_Title = new System.Windows.Forms.Label();
            this.grpHd = new System.Windows.Forms.GroupBox();
            this.pnlHd = new System.Windows.Forms.Panel();
            this.pnlHdLine_UriDen = new System.Windows.Forms.Panel();
            this.lblGaiTesuryo = new System.Windows.Forms.Label();
            this.lblRate = new System.Windows.Forms.Label();
            this.lblGaiTesuryo_Title = new System.Windows.Forms.Label();
            this.lblRate_Tani = new System.Windows.Forms.Label();
            this.lblRate_Title = new System.Windows.Forms.Label();
            this.lblTuka = new System.Windows.Forms.Label();
            this.lblTuka_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_7 = new System.Windows.Forms.Panel();
            this.lblTekiNm2 = new System.Windows.Forms.Label();
            this.lblTekiNm1 = new System.Windows.Forms.Label();
            this.lblTekiCd = new System.Windows.Forms.Label();
            this.lblTekiyou_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_3 = new System.Windows.Forms.Panel();
            this.lblTesuuryoFl = new System.Windows.Forms.Label();
            this.lblTesuuryoFl_Title = new System.Windows.Forms.Label();
            this.lblTegataSite = new System.Windows.Forms.Label();
            this.lblTanCd = new System.Windows.Forms.Label();
            this.lblTegataSite_Title = new System.Windows.Forms.Label();
            this.lblJigyouRm = new System.Windows.Forms.Label();
            this.lblJigyou_Title = new System.Windows.Forms.Label();
            this.lblTanRm = new System.Windows.Forms.Label();
            this.lblTanto_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_1 = new System.Windows.Forms.Panel();
            this.lblDenpyoSyu = new System.Windows.Forms.Label();
            this.lblSimeYmd = new System.Windows.Forms.Label();
            this.lblDenYmd = new System.Windows.Forms.Label();
            this.lblSimeYmd_Title = new System.Windows.Forms.Label();
            this.lblDenYmd_Title = new System.Windows.Forms.Label();
            this.pnlSetumei = new System.Windows.Forms.Panel();
            this.lblSetumei = new System.Windows.Forms.Label();
            this.grpBd = new System.Windows.Forms.GroupBox();
            this.pnlBd_Spd = new System.Windows.Forms.Panel();
            this.spd1 = new FarPoint.Win.Spread.FpSpread();
            this.spd1_Main = new FarPoint.Win.Spread.SheetView();
            this.pnlBd_Total = new System.Windows.Forms.Panel();
            this.lblNotice = new System.Windows.Forms.Label();
            this.lblGokeiKin = new System.Windows.Forms.Label();
            this.lblGokeiKin_Title = new System.Windows.Forms.Label();
            this.pnlRireki = new System.Windows.Forms.Panel();
            this.btnMoveLast = new System.Windows.Forms.Button();
            this.btnMoveNext = new System.Windows.Forms.Button();
            this.lblLogFl = new System.Windows.Forms.Label();
            this.lblMntYmd = new System.Windows.Forms.Label();
            this.lblInpManRm = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.lblRirekiCnt = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.lblRirekiPos = new System.Windows.Forms.Label();
            this.btnMovePrevious = new System.Windows.Forms.Button();
            this.btnMoveFirst = new System.Windows.Forms.Button();
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
            this.lblMntPgId = new System.Windows.Forms.Label();
            this.lblMntPcNm = new System.Windows.Forms.Label();
            this.pnlFoot.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.pnl1.SuspendLayout();
            this.grpKey.SuspendLayout();
            this.pnlKey.SuspendLayout();
            this.pnlNyuDenSyuFl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDenNo)).BeginInit();
            this.grpHd.SuspendLayout();
            this.pnlHd.SuspendLayout();
            this.pnlHdLine_UriDen.SuspendLayout();
            this.pnlHdLine_7.SuspendLayout();
            this.pnlHdLine_3.SuspendLayout();
            this.pnlHdLine_1.SuspendLayout();
            this.pnlSetumei.SuspendLayout();
            this.grpBd.SuspendLayout();
            this.pnlBd_Spd.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.spd1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.spd1_Main)).BeginInit();
            this.pnlBd_Total.SuspendLayout();
            this.pnlRireki.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlFoot
            // 
            this.pnlFoot.Controls.Add(this.lblMntPgId);
            this.pnlFoot.Controls.Add(this.lblMntPcNm);
            this.pnlFoot.Controls.Add(this.pnlRireki);
            this.pnlFoot.Location = new System.Drawing.Point(0, 521);
            this.pnlFoot.Size = new System.Drawing.Size(903, 42);
            this.pnlFoot.TabIndex = 3;
            this.pnlFoot.Controls.SetChildIndex(this.lblF6, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF7, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF8, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF9, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF10, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF11, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF12, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF5, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF9, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF10, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF8, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF11, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF7, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF12, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF6, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF5, 0);
            this.pnlFoot.Controls.SetChildIndex(this.pnlRireki, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblMntPcNm, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblMntPgId, 0);
            // 
            // btnF5
            // 
            this.btnF5.Enabled = false;
            this.btnF5.Text = "";
            this.btnF5.Visible = false;
            // 
            // btnF7
            // 
            this.btnF7.Enabled = false;
            this.btnF7.Text = "";
            this.btnF7.Visible = false;
            // 
            // btnF11
            // 
            this.btnF11.Enabled = false;
            this.btnF11.Text = "";
            this.btnF11.Visible = false;
            // 
            // btnF8
            // 
            this.btnF8.Enabled = false;
            this.btnF8.Text = "";
            this.btnF8.Visible = false;
            // 
            // btnF10
            // 
            this.btnF10.Enabled = false;
            this.btnF10.Text = "";
            this.btnF10.Visible = false;
            // 
            // btnF9
            // 
            this.btnF9.Enabled = false;
            this.btnF9.Text = "";
            this.btnF9.Visible = false;
            // 
            // pnlTitle
            // 
            this.pnlTitle.Controls.Add(this.Ani_ProgressRev1);
            this.pnlTitle.Size = new System.Drawing.Size(903, 34);
            this.pnlTitle.TabIndex = 0;
            this.pnlTitle.Controls.SetChildIndex(this.Ani_ProgressRev1, 0);
            this.pnlTitle.Controls.SetChildIndex(this.lblFrmTitle, 0);
            // 
            // lblF5
            // 
            this.lblF5.Visible = false;
            // 
            // lblF11
            // 
            this.lblF11.Visible = false;
            // 
            // lblF10
            // 
            this.lblF10.Visible = false;
            // 
            // lblF9
            // 
            this.lblF9.Visible = false;
            // 
            // lblF8
            // 
            this.lblF8.Visible = false;
            // 
            // lblF7
            // 
            this.lblF7.Visible = false;
            // 
            // lblFrmTitle
            // 
            this.lblFrmTitle.TabIndex = 0;
            this.lblFrmTitle.Text = "入金更新履歴照会";
            this.lblFrmTitle.UseMnemonic = false;
            // 
            // pnl1
            // 
            this.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl1.Controls.Add(this.grpBd);
            this.pnl1.Controls.Add(this.grpHd);
            this.pnl1.Controls.Add(this.grpKey);
            this.pnl1.Dock = DockStyle.Fill;
            this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(903, 460);
            this.pnl1.TabIndex = 1;
            // 
            // Ani_ProgressRev1
            // 
            this.Ani_ProgressRev1.Anchor = (AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
            this.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
            this.Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Ani_ProgressRev1.Location = new System.Drawing.Point(791, 12);
            this.Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            this.Ani_ProgressRev1.Size = new System.Drawing.Size(100, 15);
            this.Ani_ProgressRev1.StepInterval = 100;
            this.Ani_ProgressRev1.TabIndex = 1;
            this.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
            this.Ani_ProgressRev1.Visible = false;
            // 
            // grpKey
            // 
            this.grpKey.BackColor = System.Drawing.Color.Transparent;
            this.grpKey.Controls.Add(this.pnlKey);
            this.grpKey.Dock = DockStyle.Top;
            this.grpKey.Location = new System.Drawing.Point(0, 0);
            this.grpKey.Name = "grpKey";
            this.grpKey.Size = new System.Drawing.Size(901, 64);
            this.grpKey.TabIndex = 1;
            this.grpKey.TabStop = false;
            this.grpKey.Text = "伝票指定";
            // 
            // pnlKey
            // 
            this.pnlKey.Controls.Add(this.pnlNyuDenSyuFl);
            this.pnlKey.Controls.Add(this.lblNyuDenSyuFl_Title);
            this.pnlKey.Controls.Add(this.lblTokskCd);
            this.pnlKey.Controls.Add(this.lblTokskNm);
            this.pnlKey.Controls.Add(this.lblToksk_Title);
            this.pnlKey.Controls.Add(this.txtDenNo);
            this.pnlKey.Controls.Add(this.lblDenNo_Title);
            this.pnlKey.Dock = DockStyle.Fill;
            this.pnlKey.Location = new System.Drawing.Point(3, 16);
            this.pnlKey.Name = "pnlKey";
            this.pnlKey.Size = new System.Drawing.Size(895, 45);
            this.pnlKey.TabIndex = 0;
            // 
            // pnlNyuDenSyuFl
            // 
            this.pnlNyuDenSyuFl.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            this.pnlNyuDenSyuFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlNyuDenSyuFl.Controls.Add(this.radNyuDenSyuFl_MaeFuri);
            this.pnlNyuDenSyuFl.Controls.Add(this.radNyuDenSyuFl_Maeuke);
            this.pnlNyuDenSyuFl.Controls.Add(this.radNyuDenSyuFl_Normal);
            this.pnlNyuDenSyuFl.Enabled = false;
            this.pnlNyuDenSyuFl.Location = new System.Drawing.Point(577, 1);
            this.pnlNyuDenSyuFl.Name = "pnlNyuDenSyuFl";
            this.pnlNyuDenSyuFl.Size = new System.Drawing.Size(270, 19);
            this.pnlNyuDenSyuFl.TabIndex = 9;
            this.pnlNyuDenSyuFl.Visible = false;
            // 
            // radNyuDenSyuFl_MaeFuri
            // 
            this.radNyuDenSyuFl_MaeFuri.AutoSize = true;
            this.radNyuDenSyuFl_MaeFuri.Location = new System.Drawing.Point(182, 0);
            this.radNyuDenSyuFl_MaeFuri.Name = "radNyuDenSyuFl_MaeFuri";
            this.radNyuDenSyuFl_MaeFuri.Size = new System.Drawing.Size(81, 17);
            this.radNyuDenSyuFl_MaeFuri.TabIndex = 2;
            this.radNyuDenSyuFl_MaeFuri.Text = "前受振替";
            this.radNyuDenSyuFl_MaeFuri.UseMnemonic = false;
            this.radNyuDenSyuFl_MaeFuri.UseVisualStyleBackColor = true;
            // 
            // radNyuDenSyuFl_Maeuke
            // 
            this.radNyuDenSyuFl_Maeuke.AutoSize = true;
            this.radNyuDenSyuFl_Maeuke.Location = new System.Drawing.Point(93, 0);
            this.radNyuDenSyuFl_Maeuke.Name = "radNyuDenSyuFl_Maeuke";
            this.radNyuDenSyuFl_Maeuke.Size = new System.Drawing.Size(81, 17);
            this.radNyuDenSyuFl_Maeuke.TabIndex = 1;
            this.radNyuDenSyuFl_Maeuke.Text = "前受入金";
            this.radNyuDenSyuFl_Maeuke.UseMnemonic = false;
            this.radNyuDenSyuFl_Maeuke.UseVisualStyleBackColor = true;
            // 
            // radNyuDenSyuFl_Normal
            // 
            this.radNyuDenSyuFl_Normal.AutoSize = true;
            this.radNyuDenSyuFl_Normal.Checked = true;
            this.radNyuDenSyuFl_Normal.Location = new System.Drawing.Point(4, 0);
            this.radNyuDenSyuFl_Normal.Name = "radNyuDenSyuFl_Normal";
            this.radNyuDenSyuFl_Normal.Size = new System.Drawing.Size(81, 17);
            this.radNyuDenSyuFl_Normal.TabIndex = 0;
            this.radNyuDenSyuFl_Normal.TabStop = true;
            this.radNyuDenSyuFl_Normal.Text = "通常入金";
            this.radNyuDenSyuFl_Normal.UseMnemonic = false;
            this.radNyuDenSyuFl_Normal.UseVisualStyleBackColor = true;
            // 
            // lblNyuDenSyuFl_Title
            // 
            this.lblNyuDenSyuFl_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblNyuDenSyuFl_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblNyuDenSyuFl_Title.ForeColor = System.Drawing.Color.Black;
            this.lblNyuDenSyuFl_Title.Location = new System.Drawing.Point(487, 1);
            this.lblNyuDenSyuFl_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNyuDenSyuFl_Title.Name = "lblNyuDenSyuFl_Title";
            this.lblNyuDenSyuFl_Title.Size = new System.Drawing.Size(100, 19);
            this.lblNyuDenSyuFl_Title.TabIndex = 8;
            this.lblNyuDenSyuFl_Title.Text = "入金伝区種類";
            this.lblNyuDenSyuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblNyuDenSyuFl_Title.UseMnemonic = false;
            this.lblNyuDenSyuFl_Title.Visible = false;
            // 
            // lblTokskCd
            // 
            this.lblTokskCd.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            this.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTokskCd.ForeColor = System.Drawing.Color.Black;
            this.lblTokskCd.Location = new System.Drawing.Point(90, 22);
            this.lblTokskCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskCd.Name = "lblTokskCd";
            this.lblTokskCd.Size = new System.Drawing.Size(125, 19);
            this.lblTokskCd.TabIndex = 7;
            this.lblTokskCd.Text = "XXXXQXXXXQXXXX";
            this.lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTokskCd.UseMnemonic = false;
            // 
            // lblTokskNm
            // 
            this.lblTokskNm.ForeColor = System.Drawing.Color.Black;
            this.lblTokskNm.Location = new System.Drawing.Point(219, 22);
            this.lblTokskNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskNm.Name = "lblTokskNm";
            this.lblTokskNm.Size = new System.Drawing.Size(575, 19);
            this.lblTokskNm.TabIndex = 6;
            this.lblTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblTokskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTokskNm.UseMnemonic = false;
            // 
            // lblToksk_Title
            // 
            this.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblToksk_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblToksk_Title.ForeColor = System.Drawing.Color.Black;
            this.lblToksk_Title.Location = new System.Drawing.Point(0, 22);
            this.lblToksk_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblToksk_Title.Name = "lblToksk_Title";
            this.lblToksk_Title.Size = new System.Drawing.Size(90, 19);
            this.lblToksk_Title.TabIndex = 4;
            this.lblToksk_Title.Text = "得意先";
            this.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblToksk_Title.UseMnemonic = false;
            // 
            // txtDenNo
            // 
            this.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.DoNotSet;
            this.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.DoNotSet;
            this.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            this.txtDenNo.DisabledForeColor = System.Drawing.Color.Black;
            this.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtDenNo.Format = "9";
            this.txtDenNo.HighlightText = true;
            this.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtDenNo.Location = new System.Drawing.Point(90, 1);
            this.txtDenNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.txtDenNo.MaxLength = 9;
            this.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtDenNo.Name = "txtDenNo";
            this.txtDenNo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {this.DropDownButton1});
            this.txtDenNo.Size = new System.Drawing.Size(90, 19);
            this.txtDenNo.TabIndex = 1;
            this.txtDenNo.Text = "999999999";
            // 
            // DropDownButton1
            // 
            this.DropDownButton1.Name = "DropDownButton1";
            // 
            // lblDenNo_Title
            // 
            this.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblDenNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblDenNo_Title.ForeColor = System.Drawing.Color.Black;
            this.lblDenNo_Title.Location = new System.Drawing.Point(0, 1);
            this.lblDenNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblDenNo_Title.Name = "lblDenNo_Title";
            this.lblDenNo_Title.Size = new System.Drawing.Size(90, 19);
            this.lblDenNo_Title.TabIndex = 0;
            this.lblDenNo_Title.Text = "伝票No";
            this.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblDenNo_Title.UseMnemonic = false;
            // 
            // grpHd
            // 
            this.grpHd.BackColor = System.Drawing.Color.Transparent;
            this.grpHd.Controls.Add(this.pnlHd);
            this.grpHd.Dock = DockStyle.Top;
            this.grpHd.Location = new System.Drawing.Point(0, 64);
            this.grpHd.Name = "grpHd";
            this.grpHd.Size = new System.Drawing.Size(901, 121);
            this.grpHd.TabIndex = 2;
            this.grpHd.TabStop = false;
            this.grpHd.Text = "基本情報";
            // 
            // pnlHd
            // 
            this.pnlHd.AutoScroll = true;
            this.pnlHd.Controls.Add(this.pnlHdLine_UriDen);
            this.pnlHd.Controls.Add(this.pnlHdLine_7);
            this.pnlHd.Controls.Add(this.pnlHdLine_3);
            this.pnlHd.Controls.Add(this.pnlHdLine_1);
            this.pnlHd.Dock = DockStyle.Fill;
            this.pnlHd.Location = new System.Drawing.Point(3, 16);
            this.pnlHd.Name = "pnlHd";
            this.pnlHd.Size = new System.Drawing.Size(895, 102);
            this.pnlHd.TabIndex = 0;
            // 
            // pnlHdLine_UriDen
            // 
            this.pnlHdLine_UriDen.Controls.Add(this.lblGaiTesuryo);
            this.pnlHdLine_UriDen.Controls.Add(this.lblRate);
            this.pnlHdLine_UriDen.Controls.Add(this.lblGaiTesuryo_Title);
            this.pnlHdLine_UriDen.Controls.Add(this.lblRate_Tani);
            this.pnlHdLine_UriDen.Controls.Add(this.lblRate_Title);
            this.pnlHdLine_UriDen.Controls.Add(this.lblTuka);
            this.pnlHdLine_UriDen.Controls.Add(this.lblTuka_Title);
            this.pnlHdLine_UriDen.Dock = DockStyle.Top;
            this.pnlHdLine_UriDen.Location = new System.Drawing.Point(0, 63);
            this.pnlHdLine_UriDen.Name = "pnlHdLine_UriDen";
            this.pnlHdLine_UriDen.Size = new System.Drawing.Size(895, 21);
            this.pnlHdLine_UriDen.TabIndex = 3;
            this.pnlHdLine_UriDen.Tag = "海外";
            // 
            // lblGaiTesuryo
            // 
            this.lblGaiTesuryo.BackColor = System.Drawing.Color.White;
            this.lblGaiTesuryo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblGaiTesuryo.ForeColor = System.Drawing.Color.Black;
            this.lblGaiTesuryo.Location = new System.Drawing.Point(577, 1);
            this.lblGaiTesuryo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblGaiTesuryo.Name = "lblGaiTesuryo";
            this.lblGaiTesuryo.Size = new System.Drawing.Size(110, 19);
            this.lblGaiTesuryo.TabIndex = 24;
            this.lblGaiTesuryo.Text = "9,999,999.9999";
            this.lblGaiTesuryo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblGaiTesuryo.UseMnemonic = false;
            // 
            // lblRate
            // 
            this.lblRate.BackColor = System.Drawing.Color.White;
            this.lblRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblRate.ForeColor = System.Drawing.Color.Black;
            this.lblRate.Location = new System.Drawing.Point(320, 1);
            this.lblRate.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblRate.Name = "lblRate";
            this.lblRate.Size = new System.Drawing.Size(99, 19);
            this.lblRate.TabIndex = 23;
            this.lblRate.Text = "9999.9999";
            this.lblRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblRate.UseMnemonic = false;
            // 
            // lblGaiTesuryo_Title
            // 
            this.lblGaiTesuryo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblGaiTesuryo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGaiTesuryo_Title.ForeColor = System.Drawing.Color.Black;
            this.lblGaiTesuryo_Title.Location = new System.Drawing.Point(487, 1);
            this.lblGaiTesuryo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblGaiTesuryo_Title.Name = "lblGaiTesuryo_Title";
            this.lblGaiTesuryo_Title.Size = new System.Drawing.Size(90, 19);
            this.lblGaiTesuryo_Title.TabIndex = 20;
            this.lblGaiTesuryo_Title.Text = "外貨手数料";
            this.lblGaiTesuryo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblGaiTesuryo_Title.UseMnemonic = false;
            // 
            // lblRate_Tani
            // 
            this.lblRate_Tani.AutoSize = true;
            this.lblRate_Tani.ForeColor = System.Drawing.Color.Black;
            this.lblRate_Tani.Location = new System.Drawing.Point(419, 4);
            this.lblRate_Tani.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblRate_Tani.Name = "lblRate_Tani";
            this.lblRate_Tani.Size = new System.Drawing.Size(21, 13);
            this.lblRate_Tani.TabIndex = 9;
            this.lblRate_Tani.Text = "円";
            this.lblRate_Tani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblRate_Tani.UseMnemonic = false;
            // 
            // lblRate_Title
            // 
            this.lblRate_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblRate_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblRate_Title.ForeColor = System.Drawing.Color.Black;
            this.lblRate_Title.Location = new System.Drawing.Point(230, 1);
            this.lblRate_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblRate_Title.Name = "lblRate_Title";
            this.lblRate_Title.Size = new System.Drawing.Size(90, 19);
            this.lblRate_Title.TabIndex = 7;
            this.lblRate_Title.Text = "ﾚｰﾄ";
            this.lblRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblRate_Title.UseMnemonic = false;
            // 
            // lblTuka
            // 
            this.lblTuka.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            this.lblTuka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTuka.ForeColor = System.Drawing.Color.Black;
            this.lblTuka.Location = new System.Drawing.Point(90, 1);
            this.lblTuka.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTuka.Name = "lblTuka";
            this.lblTuka.Size = new System.Drawing.Size(55, 19);
            this.lblTuka.TabIndex = 6;
            this.lblTuka.Text = "XXX";
            this.lblTuka.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTuka.UseMnemonic = false;
            // 
            // lblTuka_Title
            // 
            this.lblTuka_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblTuka_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTuka_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTuka_Title.Location = new System.Drawing.Point(0, 1);
            this.lblTuka_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTuka_Title.Name = "lblTuka_Title";
            this.lblTuka_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTuka_Title.TabIndex = 5;
            this.lblTuka_Title.Text = "通貨";
            this.lblTuka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblTuka_Title.UseMnemonic = false;
            // 
            // pnlHdLine_7
            // 
            this.pnlHdLine_7.Controls.Add(this.lblTekiNm2);
            this.pnlHdLine_7.Controls.Add(this.lblTekiNm1);
            this.pnlHdLine_7.Controls.Add(this.lblTekiCd);
            this.pnlHdLine_7.Controls.Add(this.lblTekiyou_Title);
            this.pnlHdLine_7.Dock = DockStyle.Top;
            this.pnlHdLine_7.Location = new System.Drawing.Point(0, 42);
            this.pnlHdLine_7.Name = "pnlHdLine_7";
            this.pnlHdLine_7.Size = new System.Drawing.Size(895, 21);
            this.pnlHdLine_7.TabIndex = 2;
            // 
            // lblTekiNm2
            // 
            this.lblTekiNm2.BackColor = System.Drawing.Color.White;
            this.lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTekiNm2.ForeColor = System.Drawing.Color.Black;
            this.lblTekiNm2.Location = new System.Drawing.Point(334, 1);
            this.lblTekiNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiNm2.Name = "lblTekiNm2";
            this.lblTekiNm2.Size = new System.Drawing.Size(150, 19);
            this.lblTekiNm2.TabIndex = 19;
            this.lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTekiNm2.UseMnemonic = false;
            // 
            // lblTekiNm1
            // 
            this.lblTekiNm1.BackColor = System.Drawing.Color.White;
            this.lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTekiNm1.ForeColor = System.Drawing.Color.Black;
            this.lblTekiNm1.Location = new System.Drawing.Point(184, 1);
            this.lblTekiNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiNm1.Name = "lblTekiNm1";
            this.lblTekiNm1.Size = new System.Drawing.Size(150, 19);
            this.lblTekiNm1.TabIndex = 18;
            this.lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTekiNm1.UseMnemonic = false;
            // 
            // lblTekiCd
            // 
            this.lblTekiCd.BackColor = System.Drawing.Color.White;
            this.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTekiCd.ForeColor = System.Drawing.Color.Black;
            this.lblTekiCd.Location = new System.Drawing.Point(90, 1);
            this.lblTekiCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiCd.Name = "lblTekiCd";
            this.lblTekiCd.Size = new System.Drawing.Size(90, 19);
            this.lblTekiCd.TabIndex = 17;
            this.lblTekiCd.Text = "XXXXQXX";
            this.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTekiCd.UseMnemonic = false;
            // 
            // lblTekiyou_Title
            // 
            this.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblTekiyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTekiyou_Title.Location = new System.Drawing.Point(0, 1);
            this.lblTekiyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiyou_Title.Name = "lblTekiyou_Title";
            this.lblTekiyou_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTekiyou_Title.TabIndex = 0;
            this.lblTekiyou_Title.Text = "摘要";
            this.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblTekiyou_Title.UseMnemonic = false;
            // 
            // pnlHdLine_3
            // 
            this.pnlHdLine_3.Controls.Add(this.lblTesuuryoFl);
            this.pnlHdLine_3.Controls.Add(this.lblTesuuryoFl_Title);
            this.pnlHdLine_3.Controls.Add(this.lblTegataSite);
            this.pnlHdLine_3.Controls.Add(this.lblTanCd);
            this.pnlHdLine_3.Controls.Add(this.lblTegataSite_Title);
            this.pnlHdLine_3.Controls.Add(this.lblJigyouRm);
            this.pnlHdLine_3.Controls.Add(this.lblJigyou_Title);
            this.pnlHdLine_3.Controls.Add(this.lblTanRm);
            this.pnlHdLine_3.Controls.Add(this.lblTanto_Title);
            this.pnlHdLine_3.Dock = DockStyle.Top;
            this.pnlHdLine_3.Location = new System.Drawing.Point(0, 21);
            this.pnlHdLine_3.Name = "pnlHdLine_3";
            this.pnlHdLine_3.Size = new System.Drawing.Size(895, 21);
            this.pnlHdLine_3.TabIndex = 1;
            // 
            // lblTesuuryoFl
            // 
            this.lblTesuuryoFl.AutoSize = true;
            this.lblTesuuryoFl.BackColor = System.Drawing.Color.Transparent;
            this.lblTesuuryoFl.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTesuuryoFl.ForeColor = System.Drawing.Color.Black;
            this.lblTesuuryoFl.Location = new System.Drawing.Point(761, 4);
            this.lblTesuuryoFl.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTesuuryoFl.Name = "lblTesuuryoFl";
            this.lblTesuuryoFl.Size = new System.Drawing.Size(63, 13);
            this.lblTesuuryoFl.TabIndex = 17;
            this.lblTesuuryoFl.Text = "ＫＫ負担";
            this.lblTesuuryoFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTesuuryoFl.UseMnemonic = false;
            // 
            // lblTesuuryoFl_Title
            // 
            this.lblTesuuryoFl_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblTesuuryoFl_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTesuuryoFl_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTesuuryoFl_Title.Location = new System.Drawing.Point(670, 1);
            this.lblTesuuryoFl_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTesuuryoFl_Title.Name = "lblTesuuryoFl_Title";
            this.lblTesuuryoFl_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTesuuryoFl_Title.TabIndex = 16;
            this.lblTesuuryoFl_Title.Text = "手数料";
            this.lblTesuuryoFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblTesuuryoFl_Title.UseMnemonic = false;
            // 
            // lblTegataSite
            // 
            this.lblTegataSite.AutoSize = true;
            this.lblTegataSite.BackColor = System.Drawing.Color.Transparent;
            this.lblTegataSite.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTegataSite.ForeColor = System.Drawing.Color.Black;
            this.lblTegataSite.Location = new System.Drawing.Point(583, 4);
            this.lblTegataSite.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTegataSite.Name = "lblTegataSite";
            this.lblTegataSite.Size = new System.Drawing.Size(42, 13);
            this.lblTegataSite.TabIndex = 15;
            this.lblTegataSite.Text = "999日";
            this.lblTegataSite.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblTegataSite.UseMnemonic = false;
            // 
            // lblTanCd
            // 
            this.lblTanCd.BackColor = System.Drawing.Color.White;
            this.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTanCd.ForeColor = System.Drawing.Color.Black;
            this.lblTanCd.Location = new System.Drawing.Point(90, 1);
            this.lblTanCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTanCd.Name = "lblTanCd";
            this.lblTanCd.Size = new System.Drawing.Size(55, 19);
            this.lblTanCd.TabIndex = 14;
            this.lblTanCd.Text = "XXXX";
            this.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTanCd.UseMnemonic = false;
            // 
            // lblTegataSite_Title
            // 
            this.lblTegataSite_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblTegataSite_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTegataSite_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTegataSite_Title.Location = new System.Drawing.Point(487, 1);
            this.lblTegataSite_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTegataSite_Title.Name = "lblTegataSite_Title";
            this.lblTegataSite_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTegataSite_Title.TabIndex = 5;
            this.lblTegataSite_Title.Text = "手形サイト";
            this.lblTegataSite_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblTegataSite_Title.UseMnemonic = false;
            // 
            // lblJigyouRm
            // 
            this.lblJigyouRm.ForeColor = System.Drawing.Color.Black;
            this.lblJigyouRm.Location = new System.Drawing.Point(320, 1);
            this.lblJigyouRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblJigyouRm.Name = "lblJigyouRm";
            this.lblJigyouRm.Size = new System.Drawing.Size(80, 19);
            this.lblJigyouRm.TabIndex = 4;
            this.lblJigyouRm.Text = "ＫＫＫＫＱ";
            this.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblJigyouRm.UseMnemonic = false;
            // 
            // lblJigyou_Title
            // 
            this.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblJigyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblJigyou_Title.ForeColor = System.Drawing.Color.Black;
            this.lblJigyou_Title.Location = new System.Drawing.Point(230, 1);
            this.lblJigyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblJigyou_Title.Name = "lblJigyou_Title";
            this.lblJigyou_Title.Size = new System.Drawing.Size(90, 19);
            this.lblJigyou_Title.TabIndex = 3;
            this.lblJigyou_Title.Text = "事業所";
            this.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblJigyou_Title.UseMnemonic = false;
            // 
            // lblTanRm
            // 
            this.lblTanRm.ForeColor = System.Drawing.Color.Black;
            this.lblTanRm.Location = new System.Drawing.Point(146, 1);
            this.lblTanRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTanRm.Name = "lblTanRm";
            this.lblTanRm.Size = new System.Drawing.Size(80, 19);
            this.lblTanRm.TabIndex = 2;
            this.lblTanRm.Text = "ＫＫＫＫＱ";
            this.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTanRm.UseMnemonic = false;
            // 
            // lblTanto_Title
            // 
            this.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblTanto_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTanto_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTanto_Title.Location = new System.Drawing.Point(0, 1);
            this.lblTanto_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTanto_Title.Name = "lblTanto_Title";
            this.lblTanto_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTanto_Title.TabIndex = 0;
            this.lblTanto_Title.Text = "担当者";
            this.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblTanto_Title.UseMnemonic = false;
            // 
            // pnlHdLine_1
            // 
            this.pnlHdLine_1.Controls.Add(this.lblDenpyoSyu);
            this.pnlHdLine_1.Controls.Add(this.lblSimeYmd);
            this.pnlHdLine_1.Controls.Add(this.lblDenYmd);
            this.pnlHdLine_1.Controls.Add(this.lblSimeYmd_Title);
            this.pnlHdLine_1.Controls.Add(this.lblDenYmd_Title);
            this.pnlHdLine_1.Dock = DockStyle.Top;
            this.pnlHdLine_1.Location = new System.Drawing.Point(0, 0);
            this.pnlHdLine_1.Name = "pnlHdLine_1";
            this.pnlHdLine_1.Size = new System.Drawing.Size(895, 21);
            this.pnlHdLine_1.TabIndex = 0;
            // 
            // lblDenpyoSyu
            // 
            this.lblDenpyoSyu.AutoEllipsis = true;
            this.lblDenpyoSyu.AutoSize = true;
            this.lblDenpyoSyu.ForeColor = System.Drawing.Color.Blue;
            this.lblDenpyoSyu.Location = new System.Drawing.Point(493, 4);
            this.lblDenpyoSyu.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblDenpyoSyu.MaximumSize = new System.Drawing.Size(430, 17);
            this.lblDenpyoSyu.Name = "lblDenpyoSyu";
            this.lblDenpyoSyu.Size = new System.Drawing.Size(77, 13);
            this.lblDenpyoSyu.TabIndex = 27;
            this.lblDenpyoSyu.Text = "インポート";
            this.lblDenpyoSyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblSimeYmd
            // 
            this.lblSimeYmd.BackColor = System.Drawing.Color.White;
            this.lblSimeYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblSimeYmd.ForeColor = System.Drawing.Color.Black;
            this.lblSimeYmd.Location = new System.Drawing.Point(320, 1);
            this.lblSimeYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSimeYmd.Name = "lblSimeYmd";
            this.lblSimeYmd.Size = new System.Drawing.Size(120, 19);
            this.lblSimeYmd.TabIndex = 14;
            this.lblSimeYmd.Text = "YYYY/MM/DD(Ｋ)";
            this.lblSimeYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblSimeYmd.UseMnemonic = false;
            // 
            // lblDenYmd
            // 
            this.lblDenYmd.BackColor = System.Drawing.Color.White;
            this.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblDenYmd.ForeColor = System.Drawing.Color.Black;
            this.lblDenYmd.Location = new System.Drawing.Point(90, 1);
            this.lblDenYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblDenYmd.Name = "lblDenYmd";
            this.lblDenYmd.Size = new System.Drawing.Size(120, 19);
            this.lblDenYmd.TabIndex = 13;
            this.lblDenYmd.Text = "YYYY/MM/DD";
            this.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblDenYmd.UseMnemonic = false;
            // 
            // lblSimeYmd_Title
            // 
            this.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblSimeYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblSimeYmd_Title.Location = new System.Drawing.Point(230, 1);
            this.lblSimeYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSimeYmd_Title.Name = "lblSimeYmd_Title";
            this.lblSimeYmd_Title.Size = new System.Drawing.Size(90, 19);
            this.lblSimeYmd_Title.TabIndex = 7;
            this.lblSimeYmd_Title.Text = "請求締日";
            this.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblSimeYmd_Title.UseMnemonic = false;
            // 
            // lblDenYmd_Title
            // 
            this.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblDenYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblDenYmd_Title.Location = new System.Drawing.Point(0, 1);
            this.lblDenYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblDenYmd_Title.Name = "lblDenYmd_Title";
            this.lblDenYmd_Title.Size = new System.Drawing.Size(90, 19);
            this.lblDenYmd_Title.TabIndex = 5;
            this.lblDenYmd_Title.Text = "入金日";
            this.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblDenYmd_Title.UseMnemonic = false;
            // 
            // pnlSetumei
            // 
            this.pnlSetumei.BackColor = System.Drawing.Color.Transparent;
            this.pnlSetumei.Controls.Add(this.lblSetumei);
            this.pnlSetumei.Dock = DockStyle.Bottom;
            this.pnlSetumei.Location = new System.Drawing.Point(0, 494);
            this.pnlSetumei.Name = "pnlSetumei";
            this.pnlSetumei.Size = new System.Drawing.Size(903, 27);
            this.pnlSetumei.TabIndex = 2;
            // 
            // lblSetumei
            // 
            this.lblSetumei.Dock = DockStyle.Fill;
            this.lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSetumei.Location = new System.Drawing.Point(0, 0);
            this.lblSetumei.Name = "lblSetumei";
            this.lblSetumei.Size = new System.Drawing.Size(903, 27);
            this.lblSetumei.TabIndex = 22;
            this.lblSetumei.Text = "項目説明文";
            this.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblSetumei.UseMnemonic = false;
            // 
            // grpBd
            // 
            this.grpBd.BackColor = System.Drawing.Color.Transparent;
            this.grpBd.Controls.Add(this.pnlBd_Spd);
            this.grpBd.Controls.Add(this.pnlBd_Total);
            this.grpBd.Dock = DockStyle.Fill;
            this.grpBd.Location = new System.Drawing.Point(0, 185);
            this.grpBd.Name = "grpBd";
            this.grpBd.Size = new System.Drawing.Size(901, 273);
            this.grpBd.TabIndex = 3;
            this.grpBd.TabStop = false;
            this.grpBd.Text = "明細情報";
            // 
            // pnlBd_Spd
            // 
            this.pnlBd_Spd.Controls.Add(this.spd1);
            this.pnlBd_Spd.Dock = DockStyle.Fill;
            this.pnlBd_Spd.Location = new System.Drawing.Point(3, 16);
            this.pnlBd_Spd.Name = "pnlBd_Spd";
            this.pnlBd_Spd.Size = new System.Drawing.Size(775, 254);
            this.pnlBd_Spd.TabIndex = 0;
            // 
            // spd1
            // 
            this.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫＫ";
            this.spd1.AllowUserZoom = false;
            this.spd1.AutoClipboard = false;
            this.spd1.BackColor = System.Drawing.Color.LightSkyBlue;
            this.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.spd1.Dock = DockStyle.Fill;
            this.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.spd1.Location = new System.Drawing.Point(0, 0);
            this.spd1.Name = "spd1";
            this.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None;
            this.spd1.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] {this.spd1_Main});
            this.spd1.Size = new System.Drawing.Size(775, 254);
            this.spd1.TabIndex = 8;
            this.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1.SetViewportLeftColumn(0, 0, 2);
            this.spd1.SetActiveViewport(0, 0, -1);
            // 
            // spd1_Main
            // 
            this.spd1_Main.Reset();
            this.spd1_Main.SheetName = "Main";
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spd1_Main.ColumnCount = 44;
            this.spd1_Main.ColumnHeader.RowCount = 2;
            this.spd1_Main.RowCount = 48;
            this.spd1_Main.ActiveSkin = new SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            this.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1;
            this.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 0).Locked = true;
            this.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ";
            this.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            this.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2;
            this.spd1_Main.Cells.Get(0, 1).ColumnSpan = 3;
            this.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(0, 1).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            this.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3;
            this.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            this.spd1_Main.Cells.Get(0, 3).CellType = TextCellType4;
            this.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            this.spd1_Main.Cells.Get(0, 4).CellType = TextCellType5;
            this.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 4).Value = "ＫＫ";
            this.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            this.spd1_Main.Cells.Get(0, 5).CellType = TextCellType6;
            this.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 5).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            this.spd1_Main.Cells.Get(0, 6).CellType = CheckBoxCellType1;
            this.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(0, 6).Value = false;
            this.spd1_Main.Cells.Get(0, 6).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 0).CellType = TextCellType7;
            this.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 0).Locked = true;
            this.spd1_Main.Cells.Get(1, 0).Value = "ＫＫＫ";
            this.spd1_Main.Cells.Get(1, 1).CellType = TextCellType8;
            this.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(1, 1).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(1, 1).Value = "XXXXQXXXXQ";
            this.spd1_Main.Cells.Get(1, 2).CellType = TextCellType9;
            this.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 2).Value = "YYYY/MM/DD";
            this.spd1_Main.Cells.Get(1, 3).CellType = TextCellType10;
            this.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 3).Value = "YYYY/MM/DD";
            NumberCellType1.DecimalPlaces = 0;
            NumberCellType1.MaximumValue = 99999999999.0;
            NumberCellType1.MinimumValue = -99999999999.0;
            NumberCellType1.NegativeRed = true;
            NumberCellType1.Separator = ",";
            NumberCellType1.ShowSeparator = true;
            this.spd1_Main.Cells.Get(1, 4).CellType = NumberCellType1;
            this.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = CellHorizontalAlignment.Right;
            this.spd1_Main.Cells.Get(1, 4).Locked = true;
            this.spd1_Main.Cells.Get(1, 4).Value = 99999999999.0;
            this.spd1_Main.Cells.Get(1, 4).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 5).CellType = TextCellType11;
            this.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(1, 5).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(1, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooter.DefaultStyle.Locked = false;
            this.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooterSheetCornerStyle.Locked = false;
            this.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 3;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "取引口座";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "口座種別";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "備考";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "税区分";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "手形No";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "振出日";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "手形期日";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 4).BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "入金額";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "相殺仕入先";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "ﾏｰｸ";
            this.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.ColumnHeader.DefaultStyle.Locked = false;
            this.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21F;
            this.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21F;
            this.spd1_Main.Columns.Get(0).HorizontalAlignment = CellHorizontalAlignment.Right;
            this.spd1_Main.Columns.Get(0).Label = "税区分";
            this.spd1_Main.Columns.Get(0).Locked = false;
            this.spd1_Main.Columns.Get(0).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(0).Width = 50F;
            this.spd1_Main.Columns.Get(1).HorizontalAlignment = CellHorizontalAlignment.Right;
            this.spd1_Main.Columns.Get(1).Label = "手形No";
            this.spd1_Main.Columns.Get(1).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(1).Width = 80F;
            this.spd1_Main.Columns.Get(2).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(2).Label = "振出日";
            this.spd1_Main.Columns.Get(2).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(2).Width = 80F;
            this.spd1_Main.Columns.Get(3).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(3).Label = "手形期日";
            this.spd1_Main.Columns.Get(3).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(3).Width = 80F;
            this.spd1_Main.Columns.Get(4).HorizontalAlignment = CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(4).Label = "入金額";
            this.spd1_Main.Columns.Get(4).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(4).Width = 100F;
            this.spd1_Main.Columns.Get(5).Label = "相殺仕入先";
            this.spd1_Main.Columns.Get(5).Width = 150F;
            this.spd1_Main.Columns.Get(6).Label = "ﾏｰｸ";
            this.spd1_Main.Columns.Get(6).Width = 40F;
            this.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.DefaultStyle.Locked = false;
            this.spd1_Main.DefaultStyle.Parent = "DataAreaDefault";
            this.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.FilterBar.DefaultStyle.Locked = false;
            this.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
            this.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.FilterBarHeaderStyle.Locked = false;
            this.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
            this.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.FrozenColumnCount = 2;
            this.spd1_Main.Protect = true;
            this.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = CellHorizontalAlignment.Right;
            this.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2;
            this.spd1_Main.RowHeader.Columns.Default.Resizable = false;
            this.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.RowHeader.Columns.Get(0).Width = 36F;
            this.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = CellHorizontalAlignment.Right;
            this.spd1_Main.RowHeader.DefaultStyle.Locked = false;
            this.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.Rows.Get(0).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.Rows.Get(1).VerticalAlignment = CellVerticalAlignment.Center;
            this.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single;
            this.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.SheetCornerStyle.Locked = false;
            this.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault";
            this.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            // 
            // pnlBd_Total
            // 
            this.pnlBd_Total.BackColor = System.Drawing.Color.Transparent;
            this.pnlBd_Total.Controls.Add(this.lblNotice);
            this.pnlBd_Total.Controls.Add(this.lblGokeiKin);
            this.pnlBd_Total.Controls.Add(this.lblGokeiKin_Title);
            this.pnlBd_Total.Dock = DockStyle.Right;
            this.pnlBd_Total.Location = new System.Drawing.Point(778, 16);
            this.pnlBd_Total.Name = "pnlBd_Total";
            this.pnlBd_Total.Size = new System.Drawing.Size(120, 254);
            this.pnlBd_Total.TabIndex = 1;
            // 
            // lblNotice
            // 
            this.lblNotice.ForeColor = System.Drawing.Color.Red;
            this.lblNotice.Location = new System.Drawing.Point(6, 6);
            this.lblNotice.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNotice.Name = "lblNotice";
            this.lblNotice.Size = new System.Drawing.Size(110, 97);
            this.lblNotice.TabIndex = 18;
            this.lblNotice.Text = "※この伝票は既に削除されています。\r\n　最終履歴データの内容を表示しています。";
            this.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblNotice.UseMnemonic = false;
            this.lblNotice.Visible = false;
            // 
            // lblGokeiKin
            // 
            this.lblGokeiKin.Anchor = (AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
            this.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            this.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblGokeiKin.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGokeiKin.ForeColor = System.Drawing.Color.Black;
            this.lblGokeiKin.Location = new System.Drawing.Point(6, 232);
            this.lblGokeiKin.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblGokeiKin.Name = "lblGokeiKin";
            this.lblGokeiKin.Size = new System.Drawing.Size(110, 19);
            this.lblGokeiKin.TabIndex = 15;
            this.lblGokeiKin.Text = "999,999,999";
            this.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblGokeiKin.UseMnemonic = false;
            // 
            // lblGokeiKin_Title
            // 
            this.lblGokeiKin_Title.Anchor = (AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
            this.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblGokeiKin_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black;
            this.lblGokeiKin_Title.Location = new System.Drawing.Point(6, 213);
            this.lblGokeiKin_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblGokeiKin_Title.Name = "lblGokeiKin_Title";
            this.lblGokeiKin_Title.Size = new System.Drawing.Size(110, 19);
            this.lblGokeiKin_Title.TabIndex = 14;
            this.lblGokeiKin_Title.Text = "合計金額";
            this.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblGokeiKin_Title.UseMnemonic = false;
            // 
            // pnlRireki
            // 
            this.pnlRireki.Controls.Add(this.btnMoveLast);
            this.pnlRireki.Controls.Add(this.btnMoveNext);
            this.pnlRireki.Controls.Add(this.lblLogFl);
            this.pnlRireki.Controls.Add(this.lblMntYmd);
            this.pnlRireki.Controls.Add(this.lblInpManRm);
            this.pnlRireki.Controls.Add(this.Label1);
            this.pnlRireki.Controls.Add(this.lblRirekiCnt);
            this.pnlRireki.Controls.Add(this.Label2);
            this.pnlRireki.Controls.Add(this.lblRirekiPos);
            this.pnlRireki.Controls.Add(this.btnMovePrevious);
            this.pnlRireki.Controls.Add(this.btnMoveFirst);
            this.pnlRireki.Location = new System.Drawing.Point(244, 0);
            this.pnlRireki.Name = "pnlRireki";
            this.pnlRireki.Size = new System.Drawing.Size(394, 42);
            this.pnlRireki.TabIndex = 0;
            // 
            // btnMoveLast
            // 
            this.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnMoveLast.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMoveLast.ForeColor = System.Drawing.Color.White;
            this.btnMoveLast.Location = new System.Drawing.Point(350, 3);
            this.btnMoveLast.Name = "btnMoveLast";
            this.btnMoveLast.Size = new System.Drawing.Size(37, 35);
            this.btnMoveLast.TabIndex = 18;
            this.btnMoveLast.Text = ">|";
            this.btnMoveLast.UseVisualStyleBackColor = false;
            // 
            // btnMoveNext
            // 
            this.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnMoveNext.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMoveNext.ForeColor = System.Drawing.Color.White;
            this.btnMoveNext.Location = new System.Drawing.Point(312, 3);
            this.btnMoveNext.Name = "btnMoveNext";
            this.btnMoveNext.Size = new System.Drawing.Size(37, 35);
            this.btnMoveNext.TabIndex = 17;
            this.btnMoveNext.Text = ">";
            this.btnMoveNext.UseVisualStyleBackColor = false;
            // 
            // lblLogFl
            // 
            this.lblLogFl.BackColor = System.Drawing.Color.White;
            this.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblLogFl.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblLogFl.ForeColor = System.Drawing.Color.Black;
            this.lblLogFl.Location = new System.Drawing.Point(250, 21);
            this.lblLogFl.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblLogFl.Name = "lblLogFl";
            this.lblLogFl.Size = new System.Drawing.Size(57, 19);
            this.lblLogFl.TabIndex = 16;
            this.lblLogFl.Text = "ＫＫＫ";
            this.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblLogFl.UseMnemonic = false;
            // 
            // lblMntYmd
            // 
            this.lblMntYmd.BackColor = System.Drawing.Color.White;
            this.lblMntYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblMntYmd.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMntYmd.ForeColor = System.Drawing.Color.Black;
            this.lblMntYmd.Location = new System.Drawing.Point(89, 21);
            this.lblMntYmd.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblMntYmd.Name = "lblMntYmd";
            this.lblMntYmd.Size = new System.Drawing.Size(148, 19);
            this.lblMntYmd.TabIndex = 15;
            this.lblMntYmd.Text = "YYYY/DD/DD HH:MM:SS";
            this.lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblMntYmd.UseMnemonic = false;
            // 
            // lblInpManRm
            // 
            this.lblInpManRm.BackColor = System.Drawing.Color.White;
            this.lblInpManRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblInpManRm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblInpManRm.ForeColor = System.Drawing.Color.Black;
            this.lblInpManRm.Location = new System.Drawing.Point(227, 1);
            this.lblInpManRm.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblInpManRm.Name = "lblInpManRm";
            this.lblInpManRm.Size = new System.Drawing.Size(80, 19);
            this.lblInpManRm.TabIndex = 14;
            this.lblInpManRm.Text = "ＫＫＫＫＱ";
            this.lblInpManRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblInpManRm.UseMnemonic = false;
            // 
            // Label1
            // 
            this.Label1.ForeColor = System.Drawing.Color.Black;
            this.Label1.Location = new System.Drawing.Point(189, 1);
            this.Label1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(36, 19);
            this.Label1.TabIndex = 13;
            this.Label1.Text = "件中";
            this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.Label1.UseMnemonic = false;
            // 
            // lblRirekiCnt
            // 
            this.lblRirekiCnt.BackColor = System.Drawing.Color.White;
            this.lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblRirekiCnt.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblRirekiCnt.ForeColor = System.Drawing.Color.Black;
            this.lblRirekiCnt.Location = new System.Drawing.Point(157, 1);
            this.lblRirekiCnt.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblRirekiCnt.Name = "lblRirekiCnt";
            this.lblRirekiCnt.Size = new System.Drawing.Size(32, 19);
            this.lblRirekiCnt.TabIndex = 12;
            this.lblRirekiCnt.Text = "999";
            this.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblRirekiCnt.UseMnemonic = false;
            // 
            // Label2
            // 
            this.Label2.ForeColor = System.Drawing.Color.Black;
            this.Label2.Location = new System.Drawing.Point(121, 1);
            this.Label2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(36, 19);
            this.Label2.TabIndex = 11;
            this.Label2.Text = "件目";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.Label2.UseMnemonic = false;
            // 
            // lblRirekiPos
            // 
            this.lblRirekiPos.BackColor = System.Drawing.Color.White;
            this.lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblRirekiPos.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblRirekiPos.ForeColor = System.Drawing.Color.Black;
            this.lblRirekiPos.Location = new System.Drawing.Point(89, 1);
            this.lblRirekiPos.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblRirekiPos.Name = "lblRirekiPos";
            this.lblRirekiPos.Size = new System.Drawing.Size(32, 19);
            this.lblRirekiPos.TabIndex = 10;
            this.lblRirekiPos.Text = "999";
            this.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.lblRirekiPos.UseMnemonic = false;
            // 
            // btnMovePrevious
            // 
            this.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnMovePrevious.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMovePrevious.ForeColor = System.Drawing.Color.White;
            this.btnMovePrevious.Location = new System.Drawing.Point(46, 3);
            this.btnMovePrevious.Name = "btnMovePrevious";
            this.btnMovePrevious.Size = new System.Drawing.Size(37, 35);
            this.btnMovePrevious.TabIndex = 6;
            this.btnMovePrevious.Text = "<";
            this.btnMovePrevious.UseVisualStyleBackColor = false;
            // 
            // btnMoveFirst
            // 
            this.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnMoveFirst.Font = new System.Drawing.Font("ＭＳ ゴシック", 12f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMoveFirst.ForeColor = System.Drawing.Color.White;
            this.btnMoveFirst.Location = new System.Drawing.Point(8, 3);
            this.btnMoveFirst.Name = "btnMoveFirst";
            this.btnMoveFirst.Size = new System.Drawing.Size(37, 35);
            this.btnMoveFirst.TabIndex = 5;
            this.btnMoveFirst.Text = "|<";
            this.btnMoveFirst.UseVisualStyleBackColor = false;
            // 
            // lblMntPgId
            // 
            this.lblMntPgId.AutoSize = true;
            this.lblMntPgId.BackColor = System.Drawing.Color.Transparent;
            this.lblMntPgId.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMntPgId.ForeColor = System.Drawing.Color.DimGray;
            this.lblMntPgId.Location = new System.Drawing.Point(840, 7);
            this.lblMntPgId.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMntPgId.Name = "lblMntPgId";
            this.lblMntPgId.Size = new System.Drawing.Size(63, 13);
            this.lblMntPgId.TabIndex = 67;
            this.lblMntPgId.Text = "更新PGID";
            this.lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblMntPcNm
            // 
            this.lblMntPcNm.AutoSize = true;
            this.lblMntPcNm.BackColor = System.Drawing.Color.Transparent;
            this.lblMntPcNm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMntPcNm.ForeColor = System.Drawing.Color.DimGray;
            this.lblMntPcNm.Location = new System.Drawing.Point(840, 24);
            this.lblMntPcNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMntPcNm.Name = "lblMntPcNm";
            this.lblMntPcNm.Size = new System.Drawing.Size(63, 13);
            this.lblMntPcNm.TabIndex = 68;
            this.lblMntPcNm.Text = "更新PC名";
            this.lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // FRM_DR71_001
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            this.ClientSize = new System.Drawing.Size(903, 563);
            this.Controls.Add(this.pnlSetumei);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(550, 510);
            this.Name = "FRM_DR71_001";
            this.Text = "入金更新履歴照会";
            this.Controls.SetChildIndex(this.pnlTitle, 0);
            this.Controls.SetChildIndex(this.pnlFoot, 0);
            this.Controls.SetChildIndex(this.pnlSetumei, 0);
            this.Controls.SetChildIndex(this.pnl1, 0);
            this.pnlFoot.ResumeLayout(false);
            this.pnlFoot.PerformLayout();
            this.pnlTitle.ResumeLayout(false);
            this.pnlTitle.PerformLayout();
            this.pnl1.ResumeLayout(false);
            this.grpKey.ResumeLayout(false);
            this.pnlKey.ResumeLayout(false);
            this.pnlNyuDenSyuFl.ResumeLayout(false);
            this.pnlNyuDenSyuFl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDenNo)).EndInit();
            this.grpHd.ResumeLayout(false);
            this.pnlHd.ResumeLayout(false);
            this.pnlHdLine_UriDen.ResumeLayout(false);
            this.pnlHdLine_UriDen.PerformLayout();
            this.pnlHdLine_7.ResumeLayout(false);
            this.pnlHdLine_3.ResumeLayout(false);
            this.pnlHdLine_3.PerformLayout();
            this.pnlHdLine_1.ResumeLayout(false);
            this.pnlHdLine_1.PerformLayout();
            this.pnlSetumei.ResumeLayout(false);
            this.grpBd.ResumeLayout(false);
            this.pnlBd_Spd.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.spd1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.spd1_Main)).EndInit();
            this.pnlBd_Total.ResumeLayout(false);
            this.pnlRireki.ResumeLayout(false);
            this.ResumeLayout(false);
        }
        #endregion
    }
}
