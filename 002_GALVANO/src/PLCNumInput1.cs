/*
 * A NumericUpDown control tied to a PLC data address: its properties hold the address, the data
 * type and a numeric subtype. Its Maximum and Minimum shadows clamp bounds by that type and, while
 * PLC.Runing is true, reload them from PLC.SaveBase at offsets derived from AddrMaxMin or Addr. A
 * left click on the text area (when ClickEdit is set) or any right click copies bounds, precision,
 * subtype and current value into the shared PLC.NumKeyPad dialog and shows it. On OK the entered
 * number becomes Value, the keypad's bounds may be written back, and DataUpdate is raised with the
 * new number. Set Type before Addr and DTType, because both of those setters consult the current
 * MyType.
 */
using System;
using System.ComponentModel;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Drawing;
using System.Windows.Forms;

namespace GALVANO
{
    public partial class PLCNumInput1 : System.Windows.Forms.NumericUpDown
    {
        /*--------------------------------------
            PLC NumericUpDown
        --------------------------------------*/
        private int Myaddr;
        /// <summary>
        /// Operator role exposed through UserNum; the constructor starts it at 操作员.
        /// </summary>
        private Module1._User MyUser;
        /// <summary>
        /// Memory area type; Addr, DTType, Maximum and Minimum all branch on it, and the Type
        /// setter may overwrite MyDtType.
        /// </summary>
        private Module1.Data_Type MyType;
        /// <summary>
        /// Numeric subtype that picks the bound clamps when MyType is a word area or DT/LW; it is
        /// also handed to the keypad.
        /// </summary>
        private Module1.DT_Type MyDtType;
        private bool man;
        private int MyManualNum;
        private bool MyEnabled;
        /// <summary>
        /// Copied to PLC.NumKeyPad.MaxDifferent before each keypad edit; this class applies no
        /// check of its own with it.
        /// </summary>
        private double MyMaxDifferent;
        /// <summary>
        /// When false, left clicks do nothing and only a right click opens the keypad.
        /// </summary>
        private bool MyClickEdit;
        /// <summary>
        /// True only while a keypad result is being applied to Value; the finally block of the
        /// mouse handler clears it.
        /// </summary>
        private bool MyChange;
        private string MyShowText;
        //自訂事件處理
        public delegate void DataUpdateEventHandler(double NewValue);
        public delegate void UpdateRemarksEventHandler(object sender);
        //事件宣告
        private UpdateRemarksEventHandler UpdateRemarksEvent;
        private DataUpdateEventHandler DataUpdateEvent;
        public event UpdateRemarksEventHandler UpdateRemarks
        {
            // Lock-free subscribe: combine with the snapshot and publish only if the field still
            // holds that snapshot. If another thread changed it meanwhile, CompareExchange returns
            // the newer delegate and the loop retries with it.
            add
            {
                var oldHandler = UpdateRemarksEvent;
                UpdateRemarksEventHandler comparand;
                do
                {
                    comparand = oldHandler;
                    UpdateRemarksEventHandler newHandler = (UpdateRemarksEventHandler)Delegate.Combine(comparand, value);
                    oldHandler = System.Threading.Interlocked.CompareExchange(ref UpdateRemarksEvent, newHandler, comparand);
                } while (oldHandler != comparand);
            }
            // Same retry loop as add, but with Delegate.Remove; removing a handler that is not
            // subscribed leaves the list unchanged.
            remove
            {
                var oldHandler = UpdateRemarksEvent;
                UpdateRemarksEventHandler comparand;
                do
                {
                    comparand = oldHandler;
                    UpdateRemarksEventHandler newHandler = (UpdateRemarksEventHandler)Delegate.Remove(comparand, value);
                    oldHandler = System.Threading.Interlocked.CompareExchange(ref UpdateRemarksEvent, newHandler, comparand);
                } while (oldHandler != comparand);
            }
        }
        private void OnUpdateRemarks(object sender)
        {
            if (UpdateRemarksEvent != null)
            {
                UpdateRemarksEvent(sender);
            }
        }

        public event DataUpdateEventHandler DataUpdate
        {
            // Same compare-and-swap subscription pattern as UpdateRemarks.
            add
            {
                var oldHandler = DataUpdateEvent;
                DataUpdateEventHandler comparand;
                do
                {
                    comparand = oldHandler;
                    DataUpdateEventHandler newHandler = (DataUpdateEventHandler)Delegate.Combine(comparand, value);
                    oldHandler = System.Threading.Interlocked.CompareExchange(ref DataUpdateEvent, newHandler, comparand);
                } while (oldHandler != comparand);
            }
            remove
            {
                var oldHandler = DataUpdateEvent;
                DataUpdateEventHandler comparand;
                do
                {
                    comparand = oldHandler;
                    DataUpdateEventHandler newHandler = (DataUpdateEventHandler)Delegate.Remove(comparand, value);
                    oldHandler = System.Threading.Interlocked.CompareExchange(ref DataUpdateEvent, newHandler, comparand);
                } while (oldHandler != comparand);
            }
        }
        /// <summary>
        /// The mouse handler raises this only after the keypad result has been assigned to Value,
        /// so subscribers see the control already updated.
        /// </summary>
        private void OnDataUpdate(double NewValue)
        {
            if (DataUpdateEvent != null)
            {
                DataUpdateEvent(NewValue);
            }
        }

        /// <summary>
        /// Three handlers are attached before the defaults are set. MyMaxMinAddr = -2 means the
        /// bounds come from the base control and not from storage.
        /// </summary>
        public PLCNumInput1()
        {
            this.MouseDown += this.PLCNumericUpDown_MouseDown;
            this.ValueChanged += this.PLCNumericUpDown_ValueChanged;
            this.MouseDown += this.PLCNumInput1_MouseDown;
            Myaddr = 0;
            MyUser = Module1._User.操作员;
            MyType = Module1.Data_Type.DT;
            // DT with subtype S is the pairing the bound clamps use until Type or DTType changes
            // it.
            MyDtType = Module1.DT_Type.S;
            this.man = false;
            this.MyManualNum = 0;
            this.MyEnabled = true;
            this.MyMaxDifferent = 0;
            this.MyClickEdit = false;
            this.MyChange = false;
            this.MyShowText = "";
            this.MyLogName = "";
            this.MyMaxMinAddr = -2;
            this.TextAlign = HorizontalAlignment.Right;
            this.Anchor = AnchorStyles.None;
            this.TabStop = false;
            this.BackColor = Color.DarkBlue;
            this.ForeColor = Color.Yellow;
        }

        [Description("记录Log时的名称"), Browsable(true), Localizable(true), Category("PLC")]
        public string LogName
        {
            // Falls back to the control's Name whenever the stored name is empty and caches it.
            // Setting "" later makes it fall back again on the next read.
            get
            {
                if (Operators.CompareString(MyLogName, "", false) == 0)
                {
                    MyLogName = Conversions.ToString(this.Name.Clone());
                }
                return MyLogName;
            }
            set
            {
                // Null is ignored, and an equal value is not reassigned.
                if (value != null && Operators.CompareString(MyLogName, value, false) != 0)
                {
                    MyLogName = value;
                }
            }
        }
        [Category("PLC"), Description("单击编辑"), Browsable(true)]
        public bool ClickEdit
        {
            get
            {
                return this.MyClickEdit;
            }
            set
            {
                this.MyClickEdit = value;
            }
        }
        [Browsable(true), Description("外部控制"), Category("PLC")]
        public bool EEnabled
        {
            get
            {
                return MyEnabled;
            }
            set
            {
                MyEnabled = value;
            }
        }
        [Browsable(true), Description("地址"), Category("PLC")]
        public int Addr
        {
            get
            {
                return Myaddr;
            }
            set
            {
                // The address is passed through PLC.DataAddrChecked with the current MyType, so it
                // is checked only against the type in effect at assignment. Changing Type
                // afterwards does not re-check it.
                Myaddr = PLC.DataAddrChecked(value, MyType);
            }
        }
        [Browsable(true), Category("PLC"), Description("手动状态下运行")]
        public bool Manual
        {
            get
            {
                return man;
            }
            set
            {
                man = value;
            }
        }
        [Browsable(true), Description("手动编号"), Category("PLC")]
        public int ManualNum
        {
            get
            {
                return MyManualNum;
            }
            set
            {
                MyManualNum = value;
            }
        }
        [Browsable(true), Category("PLC"), Description("最大差异输入值")]
        public double MaxDifferent
        {
            get
            {
                return MyMaxDifferent;
            }
            set
            {
                MyMaxDifferent = value;
            }
        }
        [Description("数据类型"), Category("PLC"), Browsable(true)]
        public Module1.DT_Type DTType
        {
            get
            {
                return MyDtType;
            }
            set
            {
                // For byte/word types the subtype is forced to U, and for timer/counter types to
                // DF, ignoring the value given; e.g. with Type UWord, DTType = F still leaves U.
                // Every other type takes the value as given.
                switch (MyType)
                {
                    case Module1.Data_Type.UByte:
                    case Module1.Data_Type.SByte:
                    case Module1.Data_Type.UWord:
                    case Module1.Data_Type.SWord:
                    case Module1.Data_Type.U4Byte:
                        MyDtType = Module1.DT_Type.U;
                        break;
                    case Module1.Data_Type.T_SV:
                    case Module1.Data_Type.T_EV:
                    case Module1.Data_Type.C_SV:
                    case Module1.Data_Type.C_EV:
                    case Module1.Data_Type.T_SV1:
                        MyDtType = Module1.DT_Type.DF;
                        break;
                    default:
                        MyDtType = value;
                        break;
                }
            }
        }
        [Description("类型"), Category("PLC"), Browsable(true)]
        public Module1.Data_Type Type
        {
            get
            {
                return MyType;
            }
            set
            {
                MyType = value;
                // Only the listed groups reset MyDtType; any other type keeps the previous
                // subtype, so set DTType after Type.
                switch (MyType)
                {
                    case Module1.Data_Type.UWord:
                    case Module1.Data_Type.SWord:
                    case Module1.Data_Type.UByte:
                    case Module1.Data_Type.SByte:
                    case Module1.Data_Type.U4Byte:
                        MyDtType = Module1.DT_Type.U;
                        break;
                    case Module1.Data_Type.T_SV:
                    case Module1.Data_Type.T_EV:
                    case Module1.Data_Type.C_SV:
                    case Module1.Data_Type.C_EV:
                    case Module1.Data_Type.T_SV1:
                        MyDtType = Module1.DT_Type.DF;
                        break;
                }
            }
        }
        [Category("PLC"), Browsable(true), Description("操作用户")]
        public Module1._User UserNum
        {
            get
            {
                return MyUser;
            }
            set
            {
                MyUser = value;
            }
        }
        [Description("数字键盘显示文本"), Browsable(true), Category("PLC")]
        public string ShowText
        {
            get
            {
                return MyShowText;
            }
            set
            {
                MyShowText = value;
            }
        }
        /// <summary>
        /// -1 則跟隨地址 -2則使用原有最大最小值
        /// </summary>
        [Browsable(true), Description("最大最小值储存地址(-2 to 65534); -1跟随存储器地址; -2使用原有最大最小值;"), Category("PLC")]
        public int AddrMaxMin
        {
            get
            {
                return MyMaxMinAddr;
            }
            set
            {
                // Clamps to -2..65534: -5 becomes -2 and 70000 becomes 65534. With -1 the bound
                // lookups use Addr as the index, 0..65534 is used as the index itself, and -2
                // leaves the base control's bounds untouched.
                if (value < -2)
                {
                    MyMaxMinAddr = -2;
                }
                else if (value >= 65535)
                {
                    MyMaxMinAddr = 65534;
                }
                else
                {
                    MyMaxMinAddr = value;
                }
            }
        }
        /// <summary>
        /// Hides NumericUpDown.Maximum behind a double view. Get and set both go through MyMax, so
        /// a read may pull a fresh bound from storage.
        /// </summary>
        new public double Maximum
        {
            get
            {
                return MyMax;
            }
            set
            {
                // A new maximum below the current minimum is first raised to it. Reading MyMin
                // here may itself refresh base.Minimum from storage when PLC.Runing is true.
                if (value < this.MyMin)
                {
                    value = this.MyMin;
                }
                switch (MyType)
                {
                    case Module1.Data_Type.WX:
                    case Module1.Data_Type.WY:
                    case Module1.Data_Type.WR:
                    case Module1.Data_Type.WHR:
                    case Module1.Data_Type.WS:
                    case Module1.Data_Type.WL:
                    case Module1.Data_Type.DT:
                    case Module1.Data_Type.LW:
                        // Each subtype case ends by storing the type's upper limit when value
                        // exceeds it, otherwise value. Example: DT with U and 70000 stores 65535;
                        // with S and 40000 stores 32767.
                        switch (MyDtType)
                        {
                            case Module1.DT_Type.U:
                                if (value < 0) this.MyMax = 0; else this.MyMax = value;
                                if (value > 65535) this.MyMax = 65535; else this.MyMax = value; break;
                            case Module1.DT_Type.S:
                                if (value < -32768) this.MyMax = -32768; else this.MyMax = value;
                                if (value > 32767) this.MyMax = 32767; else this.MyMax = value; break;
                            case Module1.DT_Type.D:
                                if (value < 0) this.MyMax = 0; else this.MyMax = value;
                                if (value > 4294967295) this.MyMax = 4294967295; else this.MyMax = value; break;
                            case Module1.DT_Type.L:
                                if (value < -2147483648) this.MyMax = -2147483648; else this.MyMax = value;
                                if (value > 2147483647) this.MyMax = 2147483647; else this.MyMax = value; break;
                            case Module1.DT_Type.F:
                                if (value < -3.4028234663852886E+38) this.MyMax = -3.4028234663852886E+38; else this.MyMax = value;
                                if (value > 3.4028234663852886E+38) this.MyMax = 3.4028234663852886E+38; else this.MyMax = value; break;
                            case Module1.DT_Type.DF:
                                if (value < double.MinValue) this.MyMax = double.MinValue; else this.MyMax = value;
                                if (value > double.MaxValue) this.MyMax = double.MaxValue; else this.MyMax = value; break;
                            case Module1.DT_Type.ULng:
                                if (value < 0) this.MyMax = 0; else this.MyMax = value;
                                if (value > 1.8446744073709551E+19) this.MyMax = 1.8446744073709551E+19; else this.MyMax = value; break;
                            case Module1.DT_Type.Lng:
                                if (value < -9.2233720368547758E+18) this.MyMax = -9.2233720368547758E+18; else this.MyMax = value;
                                if (value > 9.2233720368547758E+18) this.MyMax = 9.2233720368547758E+18; else this.MyMax = value; break;
                        } break;
                    // Timer and counter set/elapsed values use the 0..65535 range, so 70000 stores
                    // 65535.
                    case Module1.Data_Type.T_SV:
                    case Module1.Data_Type.T_EV:
                    case Module1.Data_Type.C_SV:
                    case Module1.Data_Type.C_EV:
                        if (value < 0) this.MyMax = 0; else this.MyMax = value;
                        if (value > 65535) this.MyMax = 65535; else this.MyMax = value; break;
                    case Module1.Data_Type.Max:
                        if (value < double.MinValue) this.MyMax = double.MinValue; else this.MyMax = value;
                        if (value > double.MaxValue) this.MyMax = double.MaxValue; else this.MyMax = value; break;
                    case Module1.Data_Type.Min:
                        if (value < double.MinValue) this.MyMax = double.MinValue; else this.MyMax = value;
                        if (value > double.MaxValue) this.MyMax = double.MaxValue; else this.MyMax = value; break;
                    // T_SV1, and any type not named in this switch, leave the maximum unchanged.
                    case Module1.Data_Type.T_SV1:
                        break;
                }
            }
        }
        /// <summary>
        /// While PLC.Runing is true, every read overwrites base.Maximum from PLC.SaveBase at 323164
        /// + index * 8. The index is Addr when AddrMaxMin is -1, or AddrMaxMin itself for 0..65534;
        /// e.g. AddrMaxMin 10 reads at 323244. With -2, or when not running, base.Maximum is
        /// returned as stored.
        /// </summary>
        private double MyMax
        {
            get
            {
                if (PLC.Runing)
                {
                    switch (AddrMaxMin)
                    {
                        case -1:
                            base.Maximum = Convert.ToDecimal(PLC.SaveBase.ReadDouble((323164 + (Addr * 8))));
                            break;
                        default:
                            if (AddrMaxMin >= 0 && AddrMaxMin <= 65534)
                            {
                                base.Maximum = Convert.ToDecimal(PLC.SaveBase.ReadDouble((323164 + (AddrMaxMin * 8))));
                            }
                            break;
                    }
                }
                return Convert.ToDouble(base.Maximum);
            }
            set
            {
                // Convert.ToDecimal throws OverflowException for a double outside decimal's range
                // (about ±7.9E+28). NumericUpDown lowers Minimum to the new Maximum when Minimum
                // is larger.
                base.Maximum = Convert.ToDecimal(value);
            }
        }
        /// <summary>
        /// Mirrors Maximum with the same type clamps applied to MyMin, after first capping the new
        /// value at the current maximum.
        /// </summary>
        new public double Minimum
        {
            get
            {
                return MyMin;
            }
            set
            {
                // A minimum above the current maximum is lowered to it; e.g. max 100 and value 150
                // gives 100.
                if (value > this.MyMax)
                {
                    value = this.MyMax;
                }
                switch (MyType)
                {
                    case Module1.Data_Type.WX:
                    case Module1.Data_Type.WY:
                    case Module1.Data_Type.WR:
                    case Module1.Data_Type.WHR:
                    case Module1.Data_Type.WS:
                    case Module1.Data_Type.WL:
                    case Module1.Data_Type.DT:
                    case Module1.Data_Type.LW:
                        switch (MyDtType)
                        {
                            case Module1.DT_Type.U:
                                if (value < 0) this.MyMin = 0; else this.MyMin = value;
                                if (value > 65535) this.MyMin = 65535; else this.MyMin = value; break;
                            case Module1.DT_Type.S:
                                if (value < -32768) this.MyMin = -32768; else this.MyMin = value;
                                if (value > 32767) this.MyMin = 32767; else this.MyMin = value; break;
                            case Module1.DT_Type.D:
                                if (value < 0) this.MyMin = 0; else this.MyMin = value;
                                if (value > 4294967295) this.MyMin = 4294967295; else this.MyMin = value; break;
                            case Module1.DT_Type.L:
                                if (value < -2147483648) this.MyMin = -2147483648; else this.MyMin = value;
                                if (value > 2147483647) this.MyMin = 2147483647; else this.MyMin = value; break;
                            case Module1.DT_Type.F:
                                if (value < -3.4028234663852886E+38) this.MyMin = -3.4028234663852886E+38; else this.MyMin = value;
                                if (value > 3.4028234663852886E+38) this.MyMin = 3.4028234663852886E+38; else this.MyMin = value; break;
                            case Module1.DT_Type.DF:
                                if (value < double.MinValue) this.MyMin = double.MinValue; else this.MyMin = value;
                                if (value > double.MaxValue) this.MyMin = double.MaxValue; else this.MyMin = value; break;
                            case Module1.DT_Type.ULng:
                                if (value < 0) this.MyMin = 0; else this.MyMin = value;
                                if (value > 1.8446744073709551E+19) this.MyMin = 1.8446744073709551E+19; else this.MyMin = value; break;
                            case Module1.DT_Type.Lng:
                                if (value < -9.2233720368547758E+18) this.MyMin = -9.2233720368547758E+18; else this.MyMin = value;
                                if (value > 9.2233720368547758E+18) this.MyMin = 9.2233720368547758E+18; else this.MyMin = value; break;
                        }
                        break;
                    case Module1.Data_Type.T_SV:
                    case Module1.Data_Type.T_EV:
                    case Module1.Data_Type.C_SV:
                    case Module1.Data_Type.C_EV:
                        if (value < 0) this.MyMin = 0; else this.MyMin = value;
                        if (value > 65535) this.MyMin = 65535; else this.MyMin = value;
                        break;
                    case Module1.Data_Type.Max:
                        if (value < double.MinValue) this.MyMin = double.MinValue; else this.MyMin = value;
                        if (value > double.MaxValue) this.MyMin = double.MaxValue; else this.MyMin = value; break;
                    case Module1.Data_Type.Min:
                        if (value < double.MinValue) this.MyMin = double.MinValue; else this.MyMin = value;
                        if (value > double.MaxValue) this.MyMin = double.MaxValue; else this.MyMin = value; break;
                    case Module1.Data_Type.T_SV1:
                        break;
                }
            }
        }
        /// <summary>
        /// Same refresh as MyMax, but read from 847444 + index * 8; e.g. Addr 3 with AddrMaxMin -1
        /// reads at 847468.
        /// </summary>
        private double MyMin
        {
            get
            {
                if (PLC.Runing)
                {
                    switch (this.AddrMaxMin)
                    {
                        case -1:
                            base.Minimum = Convert.ToDecimal(PLC.SaveBase.ReadDouble((847444 + (this.Addr * 8))));
                            break;
                        default:
                            if (this.AddrMaxMin >= 0 && this.AddrMaxMin <= 65534)
                            {
                                base.Minimum = Convert.ToDecimal(PLC.SaveBase.ReadDouble((847444 + (this.AddrMaxMin * 8))));
                            }
                            break;
                    }
                }
                return Convert.ToDouble(base.Minimum);
            }
            set
            {
                // NumericUpDown raises Maximum to match when the new Minimum is larger, and
                // Convert.ToDecimal has the same overflow limit as in MyMax.
                base.Minimum = Convert.ToDecimal(value);
            }
        }
        /// <summary>
        /// Returned by LogName; empty means the control's Name is used instead.
        /// </summary>
        private string MyLogName;
        /// <summary>
        /// Backs AddrMaxMin, whose setter keeps it within -2..65534.
        /// </summary>
        private int MyMaxMinAddr;
        /// <summary>
        /// Both mouse buttons run the same sequence. It loads the shared keypad with bounds, bound
        /// index, subtype, decimals, allowed difference and the formatted current value, shows it
        /// modally, and on OK applies the result. Other buttons do nothing.
        /// </summary>
        private void PLCNumericUpDown_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                switch (e.Button)
                {
                    case MouseButtons.Left:
                        if (this.MyClickEdit == true)
                        {
                            // Only clicks left of the last 0.8 × Height pixels open the keypad;
                            // with Width 100 and Height 20, X must be at most 84.
                            if (e.Location.X <= this.Width - this.Height * 0.8)
                            {
                                // Reading Maximum and Minimum may first refresh them from storage,
                                // so while PLC.Runing is true the keypad gets the current stored
                                // bounds.
                                PLC.NumKeyPad.MAX = this.Maximum;
                                PLC.NumKeyPad.MIN = this.Minimum;
                                // The keypad receives the resolved bound index: Addr for -1,
                                // otherwise AddrMaxMin as is, including -2.
                                switch (this.AddrMaxMin)
                                {
                                    case -1:
                                        PLC.NumKeyPad.AddrMaxMin = this.Addr;
                                        break;
                                    default:
                                        PLC.NumKeyPad.AddrMaxMin = this.AddrMaxMin;
                                        break;
                                }
                                PLC.NumKeyPad.DtType = this.DTType;
                                PLC.NumKeyPad.Float_Num = Convert.ToUInt16(this.DecimalPlaces);
                                PLC.NumKeyPad.MaxDifferent = this.MyMaxDifferent;
                                // The keypad starts from the current value formatted to
                                // DecimalPlaces; DecimalPlaces lies in 0..99, so ToUInt16 cannot
                                // overflow.
                                PLC.NumKeyPad.SourceValue = Module1.FormatDbl(Convert.ToDouble(this.Value), Convert.ToUInt16(this.DecimalPlaces));
                                if (PLC.NumKeyPad.ShowDialog() == DialogResult.OK)
                                {
                                    this.MyChange = true;
                                    switch (this.AddrMaxMin)
                                    {
                                        default:
                                            // Bounds edited in the keypad are written back only
                                            // when a real storage index is set, not for -1 or -2.
                                            // Maximum is set before Minimum, so a new maximum
                                            // below the old minimum is raised to it first. E.g.
                                            // with PLC.Runing false, old min 50 and keypad MAX 40,
                                            // MIN 10 ends with max 50 and min 10.
                                            if (this.AddrMaxMin >= 0 && this.AddrMaxMin <= 65534)
                                            {
                                                Maximum = PLC.NumKeyPad.MAX;
                                                Minimum = PLC.NumKeyPad.MIN;
                                            }
                                            break;
                                    }
                                    // NumericUpDown throws ArgumentOutOfRangeException for a value
                                    // outside Minimum..Maximum; the catch then reports it and
                                    // DataUpdate is not raised.
                                    this.Value = Convert.ToDecimal(PLC.NumKeyPad.NumOutput);
                                    OnDataUpdate(PLC.NumKeyPad.NumOutput);
                                }
                            }
                        }
                        break;
                    // Right click skips the ClickEdit and position checks but otherwise repeats
                    // the left-click sequence.
                    case MouseButtons.Right:
                        {
                            PLC.NumKeyPad.MAX = this.Maximum;
                            PLC.NumKeyPad.MIN = this.Minimum;
                            switch (this.AddrMaxMin)
                            {
                                case -1:
                                    PLC.NumKeyPad.AddrMaxMin = this.Addr;
                                    break;
                                default:
                                    PLC.NumKeyPad.AddrMaxMin = this.AddrMaxMin;
                                    break;
                            }
                            PLC.NumKeyPad.DtType = this.DTType;
                            PLC.NumKeyPad.Float_Num = Convert.ToUInt16(this.DecimalPlaces);
                            PLC.NumKeyPad.MaxDifferent = this.MyMaxDifferent;
                            PLC.NumKeyPad.SourceValue = Module1.FormatDbl(Convert.ToDouble(this.Value), Convert.ToUInt16(this.DecimalPlaces));
                            if (PLC.NumKeyPad.ShowDialog() == DialogResult.OK)
                            {
                                this.MyChange = true;
                                switch (this.AddrMaxMin)
                                {
                                    default:
                                        if (this.AddrMaxMin >= 0 && this.AddrMaxMin <= 65534)
                                        {
                                            Maximum = PLC.NumKeyPad.MAX;
                                            Minimum = PLC.NumKeyPad.MIN;
                                        }
                                        break;
                                }
                                this.Value = Convert.ToDecimal(PLC.NumKeyPad.NumOutput);
                                OnDataUpdate(PLC.NumKeyPad.NumOutput);
                            }
                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                // Any exception from the keypad or the assignments is shown in a message box
                // instead of leaving the event handler.
                ProjectData.SetProjectError(ex);
                var W_E = ex;
                Interaction.MsgBox(W_E.ToString());
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Runs on every exit path, including a cancelled dialog or an exception, so
                // MyChange is false again after every click.
                this.MyChange = false;
            }
        }
    }
}
