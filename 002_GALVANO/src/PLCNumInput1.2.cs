/*
 * Lets a privileged user edit the remarks and explanation attached to the PLC address this numeric
 * input is bound to. A right-click reads both texts from PLC.IO_db for the control's Type and Addr
 * and shows them in a RemarksEditForm whose caption names the device kind and address. Only when
 * the dialog is confirmed are the edited texts passed to RemarksUpdate, after which
 * OnUpdateRemarks is raised with this control. A new form is created for each click and disposed
 * afterwards.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using AP;
using static AP.Module1;

namespace GALVANO
{
    public partial class PLCNumInput1 : System.Windows.Forms.NumericUpDown
    {
        /// <summary>
        /// Takes no action for buttons other than the right one, or for users below User_Lvl.Mgr.
        /// </summary>
        private void PLCNumInput1_MouseDown(object sender, MouseEventArgs e)
        {
            // PLC.User is compared as an ordered level, so Mgr and any higher level qualify. If
            // either condition fails, the method returns without creating a form.
            if (PLC.User >= User_Lvl.Mgr && e.Button == MouseButtons.Right)
            {
                RemarksEditForm f1 = new RemarksEditForm();
                // The form is filled with the stored texts before the switch, so the user edits
                // the existing values rather than starting from blank fields.
                f1.Remarks = PLC.IO_db.Remarks(Type, Addr);
                f1.Explain = PLC.IO_db.Explain(Type, Addr);
                // The cases differ only in the caption prefix and the address width. Showing the
                // dialog, updating and notifying are the same in each.
                switch (Type)
                {
                    case Data_Type.WX:
                        // Addr is zero-padded to four digits, e.g. WX with Addr 12 gives a caption
                        // beginning "IN 0012".
                        f1.Text = $"IN {Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            // The update runs first and the notification second. On Cancel or any
                            // other non-OK result, neither call is made.
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.WY:
                        f1.Text = $"OUT {Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.WR:
                        f1.Text = $"M {Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.WHR:
                        f1.Text = $"MH {Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.WS:
                        f1.Text = $"S {Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.T_SV:
                        // The timer and counter prefixes have no space before the number, e.g.
                        // T_SV with Addr 5 gives "TSV0005".
                        f1.Text = $"TSV{Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.T_EV:
                        f1.Text = $"TEV{Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.C_SV:
                        f1.Text = $"CSV{Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.C_EV:
                        f1.Text = $"CEV{Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.DT:
                        // DT addresses use five digits, so Addr 123 becomes "D00123". An Addr with
                        // more digits than the pattern is shown in full, not cut.
                        f1.Text = $"D{Strings.Format(Addr, "00000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.WL:
                        f1.Text = $"FL {Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    case Data_Type.LW:
                        f1.Text = $"L {Strings.Format(Addr, "0000")}備註設定";
                        if (f1.ShowDialog() == DialogResult.OK)
                        {
                            RemarksUpdate(f1.Remarks, f1.Explain);
                            OnUpdateRemarks(this);
                        }
                        break;
                    // For any other Type no dialog is shown, although the form was still created
                    // and both PLC.IO_db lookups still ran.
                    default:
                        break;
                }
                // Reached after every path through the switch. This matters because a form shown
                // with ShowDialog is not disposed when it closes.
                f1.Dispose();
            }
        }
    }
}
