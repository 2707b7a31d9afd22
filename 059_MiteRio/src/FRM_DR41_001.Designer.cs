using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace MiteRio
{
  public partial class FRM_DR41_001 : FRM_COM01_001
  {
    private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
    {
      lblSetumei.Text = "";
      string lstrCtrlName = PI_CtrlName;
      if (Operators.CompareString(lstrCtrlName, txtDenNo.Name, false) == 0)
      {
        lblSetumei.Text = "【伝票No】対象の伝票Noを入力します";
      }
      else if (Operators.CompareString(lstrCtrlName, spd1.Name, false) == 0)
      {
        lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします";
      }
      else if (Operators.CompareString(lstrCtrlName, btnMoveFirst.Name, false) == 0)
      {
        lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です";
      }
      else if (Operators.CompareString(lstrCtrlName, btnMovePrevious.Name, false) == 0)
      {
        lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です";
      }
      else if (Operators.CompareString(lstrCtrlName, btnMoveNext.Name, false) == 0)
      {
        lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です";
      }
      else if (Operators.CompareString(lstrCtrlName, btnMoveLast.Name, false) == 0)
      {
        lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です";
      }
      else if (Operators.CompareString(lstrCtrlName, btnF5.Name, false) == 0)
      {
      }
      else if (Operators.CompareString(lstrCtrlName, btnF6.Name, false) == 0)
      {
        lblSetumei.Text = "【取消】伝票指定に戻ります";
      }
      else if (Operators.CompareString(lstrCtrlName, btnF12.Name, false) == 0)
      {
        lblSetumei.Text = "【終了】この画面を終了します";
      }
    }

    //サブ編集モード処理【入力】
    private void SubModeKeyInp()
    {
      string lstrMsg = "";
      Control lctlSetFocus = null;
      try
      {
        txtDenNo.Text = "";
        txtDenNo.Modified = false;
        m_nDataNo = 0;
        lblSyoriKbn.Text = "";
        ChangeSoukoVisible("");
        lblNyuSoukoCd.Text = "";
        lblNyuSoukoRm.Text = "";
        lblSyuSoukoCd.Text = "";
        lblSyuSoukoRm.Text = "";
        lctlSetFocus = txtDenNo;
        SubChangeMode(MyMode.KeyInp);
        return;
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        lstrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      finally
      {
        try
        {
          Show();
          if (lctlSetFocus != null && lctlSetFocus.Enabled)
            lctlSetFocus.Focus();
          else
          {
            this.SelectNextControl(pnlKey, true, true, true, true);
            ActiveControl.Focus();
          }
          lctlSetFocus = null;
        }
        catch (Exception ex1)
        {
          ProjectData.SetProjectError(ex1);
          ProjectData.ClearProjectError();
        }
        if (Operators.CompareString(lstrMsg, "", false) != 0)
          MessageBox.Show(lstrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
      }
    }

    //サブ編集モード処理【履歴表示】
    private void SubModeRirekiDsp()
    {
      string lstrMsg = "";
      Control lctlSetFocus = null;
      try
      {
        Enabled = false;
        HensuuClear_On_DataInput();
        if (ErrCheck_1(ref lctlSetFocus, ref lstrMsg) != 0)
          return;
        typHd oneHd = m_Rireki[m_nRirekiPos];
        lblSyoriKbn.Text = GetSyoriKbnNm(oneHd.DENKU_CD);
        ChangeSoukoVisible(oneHd.DENKU_CD);
        lblNyuSoukoCd.Text = oneHd.NYUSOUKO_CD;
        lblNyuSoukoRm.Text = oneHd.NYUSOUKO_RM;
        lblSyuSoukoCd.Text = oneHd.SYUSOUKO_CD;
        lblSyuSoukoRm.Text = oneHd.SYUSOUKO_RM;
        oneHd = new typHd();
        lblRirekiCnt.Text = Conversions.ToString(m_Rireki.Count);
        lblNotice.Visible = false;
        switch (RefreshRireki(ref lstrMsg))
        {
          case 0:
            SubChangeMode(MyMode.RirekiDsp);
            lctlSetFocus = btnMovePrevious;
            return;
          default:
            return;
        }
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        lstrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      finally
      {
        Enabled = true;
        try
        {
          if (lctlSetFocus != null && lctlSetFocus.Enabled)
            lctlSetFocus.Focus();
          else
          {
            this.SelectNextControl(pnlHd, true, true, true, true);
            ActiveControl.Focus();
          }
          lctlSetFocus = null;
        }
        catch (Exception ex1)
        {
          ProjectData.SetProjectError(ex1);
          ProjectData.ClearProjectError();
        }
        if (Operators.CompareString(lstrMsg, "", false) != 0)
          MessageBox.Show(lstrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
      }
    }

    //サブ編集モード処理【簡易表示】
    private void SubModeQuickDsp(int PI_DataNo)
    {
      string lstrMsg = "";
      Control lctlSetFocus = null;
      bool saveOK = false;
      try
      {
        Enabled = false;
        HensuuClear_On_DataInput();
        m_nDataNo = PI_DataNo;
        if (ErrCheck_QuickDsp(ref lstrMsg) != 0)
          return;
        txtDenNo.Text = Conversions.ToString(m_Rireki[0].DEN_NO);
        typHd oneHd = m_Rireki[0];
        lblSyoriKbn.Text = GetSyoriKbnNm(oneHd.DENKU_CD);
        ChangeSoukoVisible(oneHd.DENKU_CD);
        lblNyuSoukoCd.Text = oneHd.NYUSOUKO_CD;
        lblNyuSoukoRm.Text = oneHd.NYUSOUKO_RM;
        lblSyuSoukoCd.Text = oneHd.SYUSOUKO_CD;
        lblSyuSoukoRm.Text = oneHd.SYUSOUKO_RM;
        oneHd = new typHd();
        oneHd = m_Rireki[0];
        lblDenYmd.Text = Com06.ToYMDFormat(oneHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
        lblOutYmd.Text = Com06.ToYMDFormat(oneHd.OUT_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
        lblInYmd.Text = Com06.ToYMDFormat(oneHd.IN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
        lblIdoSoukoCd.Text = oneHd.IDOSOUKO_CD;
        lblIdoSoukoRm.Text = oneHd.IDOSOUKO_RM;
        lblTanCd.Text = oneHd.TAN_CD;
        lblTanRm.Text = oneHd.TAN_RM;
        lblJigyouRm.Text = oneHd.JIGYOU_RM;
        lblTekiCd.Text = oneHd.TEKI_CD;
        lblTekiNm1.Text = oneHd.TEKI_NM1;
        lblTekiNm2.Text = oneHd.TEKI_NM2;
        oneHd = new typHd();
        if (SetSpdFromList(m_Rireki[0].Bd, ref lstrMsg) != 0)
          return;
        oneHd = m_Rireki[0];
        lblNotice.Visible = oneHd.LOG_FL == FKDef.genmLogKbn.Delete;
        SetNumericLabelText(lblGokeiSur, oneHd.GokeiSur);
        oneHd = new typHd();
        SubChangeMode(MyMode.QuickDsp);
        lctlSetFocus = btnF12;
        saveOK = true;
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        lstrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      finally
      {
        if (!saveOK)
          SubChangeMode(MyMode.InitErr);
        Enabled = true;
        Show();
        try
        {
          if (lctlSetFocus != null && lctlSetFocus.Enabled)
            lctlSetFocus.Focus();
          else
          {
            this.SelectNextControl(pnlHd, true, true, true, true);
            ActiveControl.Focus();
          }
          lctlSetFocus = null;
        }
        catch (Exception ex1)
        {
          ProjectData.SetProjectError(ex1);
          ProjectData.ClearProjectError();
        }
        if (Operators.CompareString(lstrMsg, "", false) != 0)
          MessageBox.Show(lstrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
      }
    }

    //初期化
    private void SubModeInit()
    {
      string lstrMsg = "";
      try
      {
        switch (m_Mode)
        {
          case MyMode.RirekiDsp:
            SubChangeMode(MyMode.KeyInp);
            txtDenNo.Focus();
            if (!m_bAutoDenpyoBox)
              break;
            txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
            break;
        }
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        lstrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      finally
      {
        if (Operators.CompareString(lstrMsg, "", false) != 0)
          MessageBox.Show(lstrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
      }
    }

    private void HensuuClear_On_DataInput()
    {
      string lstrMsg = "";
      try
      {
        spd1_Main.RowCount = 0;
        m_Rireki.Clear();
        m_nRirekiPos = 0;
        lblRirekiPos.Text = "";
        lblRirekiCnt.Text = "";
        lblInpManRm.Text = "";
        lblMntYmd.Text = "";
        lblLogFl.Text = "";
        lblMntPgId.Text = "";
        lblMntPcNm.Text = "";
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        lstrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      finally
      {
        if (Operators.CompareString(lstrMsg, "", false) != 0)
          MessageBox.Show(lstrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
      }
    }

    private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
    {
      int num = -255;
      try
      {
        PO_FocusCtl = null;
        PO_ErrMsg = "";
        if (Operators.CompareString(txtDenNo.Text, "", false) == 0)
        {
          PO_FocusCtl = txtDenNo;
          PO_ErrMsg = "伝票Noを入力して下さい。";
          return num;
        }
        int num1 = this.Read_DR41_NYUSYU_HD_LOG(m_nDataNo, ref PO_ErrMsg, false);
        if (num1 < 0)
        {
          PO_FocusCtl = txtDenNo;
          return num;
        }
        int num2 = this.Read_D41_NYUSYU_HD(m_nDataNo, ref PO_ErrMsg);
        if (num2 < 0)
        {
          PO_FocusCtl = txtDenNo;
          return num;
        }
        if (m_Rireki.Count == 0)
        {
          PO_FocusCtl = txtDenNo;
          PO_ErrMsg = "入力された伝票Noは存在しません。";
          return num;
        }
        else
        {
          if (m_Rireki.Count > 1 && m_Rireki[checked(m_Rireki.Count - 1)].LOG_FL == 0)
          {
            int lastIndex = checked(m_Rireki.Count - 1);
            int prevIndex = checked(m_Rireki.Count - 2);
            typHd lastHd = m_Rireki[lastIndex];
            typHd prevHd = m_Rireki[prevIndex];
            int num3 = this.CompareDataList(ref lastHd, ref prevHd, ref PO_ErrMsg);
            m_Rireki[prevIndex] = prevHd;
            m_Rireki[lastIndex] = lastHd;
            switch (num3)
            {
              case 0:
                m_Rireki.RemoveAt(checked(m_Rireki.Count - 1));
                break;
              case 50:
                break;
              default:
                PO_FocusCtl = txtDenNo;
                return num;
            }
          }
          m_nRirekiPos = checked(m_Rireki.Count - 1);
          num = 0;
        }
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        PO_ErrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      return num;
    }

    private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
    {
      int num1 = -255;
      try
      {
        PO_ErrMsg = "";
        int num2;
        if ((num2 = this.Read_D41_NYUSYU_HD(m_nDataNo, ref PO_ErrMsg)) != 0)
        {
          if (num2 != 15)
            return num1;
          int num3;
          if ((num3 = this.Read_DR41_NYUSYU_HD_LOG(m_nDataNo, ref PO_ErrMsg, true)) != 0)
          {
            if (num3 == 15)
              PO_ErrMsg = "指定された入出庫伝票は存在しません。\r\n（入出庫データヘッダ　データNo[" + Conversions.ToString(m_nDataNo) + "]）";
            return num1;
          }
        }
        m_nRirekiPos = 0;
        num1 = 0;
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        PO_ErrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      return num1;
    }

    private static string SqlText(object PI_Value)
    {
      return Convert.ToString(PI_Value).Replace("'", "''");
    }

    //入出庫履歴データヘッダを取得
    private int Read_DR41_NYUSYU_HD_LOG(
      int PI_DataNo,
      ref string PO_ErrMsg,
      bool PI_DelOnly = false)
    {
      int num1 = -255;
      System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder();
      DataSet dataSet = null;
      typHd typHd = new typHd();
      try
      {
        PO_ErrMsg = "";
        stringBuilder.Length = 0;
        stringBuilder.AppendLine("SELECT ");
        stringBuilder.AppendLine(" NSHL.*, ");
        stringBuilder.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
        stringBuilder.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ");
        stringBuilder.AppendLine(" ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ");
        stringBuilder.AppendLine(" ISNULL(SK3.SOUKO_RM, '') AS IDOSOUKO_RM, ");
        stringBuilder.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
        stringBuilder.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
        stringBuilder.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
        stringBuilder.AppendLine("FROM ");
        stringBuilder.AppendLine(" DR41_NYUSYU_HD_LOG AS NSHL ");
        stringBuilder.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
        stringBuilder.AppendLine("   DK.DENKU_CD = NSHL.DENKU_CD AND ");
        stringBuilder.AppendLine("   DK.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ");
        stringBuilder.AppendLine("   SK1.SOUKO_CD = NSHL.NYUSOUKO_CD AND ");
        stringBuilder.AppendLine("   SK1.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ");
        stringBuilder.AppendLine("   SK2.SOUKO_CD = NSHL.SYUSOUKO_CD AND ");
        stringBuilder.AppendLine("   SK2.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M50_SOUKO AS SK3 ON ");
        stringBuilder.AppendLine("   SK3.SOUKO_CD = NSHL.IDOSOUKO_CD AND ");
        stringBuilder.AppendLine("   SK3.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
        stringBuilder.AppendLine("   TN.TAN_CD = NSHL.TAN_CD AND ");
        stringBuilder.AppendLine("   TN.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
        stringBuilder.AppendLine("   JG.JIGYOU_CD = NSHL.JIGYOU_CD AND ");
        stringBuilder.AppendLine("   JG.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
        stringBuilder.AppendLine("   TN2.TAN_CD = NSHL.INPMAN AND ");
        stringBuilder.AppendLine("   TN2.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine("WHERE ");
        stringBuilder.AppendLine(" NSHL.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ");
        if (PI_DelOnly)
          stringBuilder.AppendLine(" NSHL.LOG_FL = " + Conversions.ToString(4) + " AND ");
        stringBuilder.AppendLine(" NSHL.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine("ORDER BY ");
        stringBuilder.AppendLine(" NSHL.MNT_YMD ");
        dataSet = new DataSet();
        Com01Def.Com01Err com01Err;
        if ((com01Err = FK01.gcnnMain.ExecuteAdapter(stringBuilder.ToString(), ref dataSet, "")) != 0)
        {
          if (com01Err == Com01Def.Com01Err.Inv)
          {
            num1 = 15;
          }
          else
          {
            PO_ErrMsg = "入出庫履歴データヘッダの読み込みに失敗しました。";
          }
        }
        else
        {
          int num2 = checked(dataSet.Tables[0].Rows.Count - 1);
          int index = 0;
          while (index <= num2)
          {
            DataRow row = dataSet.Tables[0].Rows[index];
            SetToStructHd(ref row, ref typHd);
            if (Read_DR42_NYUSYU_BD_LOG(ref typHd, ref PO_ErrMsg) < 0)
              return num1;
            m_Rireki.Add(typHd);
            checked { ++index; }
          }
          num1 = 0;
        }
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        PO_ErrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      finally
      {
        try
        {
          if (dataSet != null)
          {
            dataSet.Dispose();
            dataSet = null;
          }
        }
        catch (Exception ex)
        {
          ProjectData.SetProjectError(ex);
          ProjectData.ClearProjectError();
        }
      }
      return num1;
    }

    //入出庫履歴データボディを取得
    private int Read_DR42_NYUSYU_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
    {
      int num = -255;
      System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder();
      DataSet dataSet = null;
      typBd typBd = new typBd();
      try
      {
        PO_ErrMsg = "";
        stringBuilder.Length = 0;
        stringBuilder.AppendLine("SELECT ");
        stringBuilder.AppendLine(" NSBL.*, ");
        stringBuilder.AppendLine(" ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ");
        stringBuilder.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
        stringBuilder.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ");
        stringBuilder.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM ");
        stringBuilder.AppendLine("FROM ");
        stringBuilder.AppendLine(" DR42_NYUSYU_BD_LOG AS NSBL ");
        stringBuilder.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ");
        stringBuilder.AppendLine(" SO.SOUKO_CD = NSBL.SOUKO_CD AND  ");
        stringBuilder.AppendLine(" SO.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
        stringBuilder.AppendLine("   DK.DENKU_CD = NSBL.DENKU_CD AND ");
        stringBuilder.AppendLine("   DK.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
        stringBuilder.AppendLine("   HN.HIN_CD = NSBL.HIN_CD AND ");
        stringBuilder.AppendLine("   HN.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
        stringBuilder.AppendLine("   HS.HIN_SYU_CD = NSBL.HIN_SYU_CD AND ");
        stringBuilder.AppendLine("   HS.KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ");
        stringBuilder.AppendLine("WHERE ");
        stringBuilder.AppendLine(" NSBL.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ");
        stringBuilder.AppendLine(" NSBL.MNT_YMD = '" + SqlText(P_OneHd.MNT_YMD) + "' AND ");
        stringBuilder.AppendLine(" NSBL.KAISYA_CD = '" + SqlText(P_OneHd.KAISYA_CD) + "' ");
        stringBuilder.AppendLine("ORDER BY ");
        stringBuilder.AppendLine(" NSBL.LINE_NO ");
        dataSet = new DataSet();
        Com01Def.Com01Err com01Err;
        if ((com01Err = FK01.gcnnMain.ExecuteAdapter(stringBuilder.ToString(), ref dataSet, "")) != 0)
        {
          if (com01Err == Com01Def.Com01Err.Inv)
          {
            num = 15;
          }
          else
          {
            PO_ErrMsg = "入出庫履歴データボディの読み込みに失敗しました。";
          }
        }
        else
        {
          int num1 = checked(dataSet.Tables[0].Rows.Count - 1);
          int index = 0;
          while (index <= num1)
          {
            DataRow row = dataSet.Tables[0].Rows[index];
            SetToStructBd(ref row, ref typBd);
            P_OneHd.GokeiSur += typBd.SUR;
            P_OneHd.Bd.Add(typBd);
            checked { ++index; }
          }
          num = 0;
        }
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception exception = ex;
        StackFrame frame = new StackTrace().GetFrame(0);
        PO_ErrMsg = exception.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
        ProjectData.ClearProjectError();
      }
      finally
      {
        try
        {
          if (dataSet != null)
          {
            dataSet.Dispose();
            dataSet = null;
          }
        }
        catch (Exception ex)
        {
          ProjectData.SetProjectError(ex);
          ProjectData.ClearProjectError();
        }
      }
      return num;
    }
  }
}
