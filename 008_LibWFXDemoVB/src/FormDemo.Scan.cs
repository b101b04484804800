/*
 * Drives a scanner through the DeviceWrapper native library and writes recognized passport fields
 * onto the guest stay selected in an Xceed grid. On load the form initializes the library, lists
 * devices, builds the grid columns and loads the country list. BTN_SET_Click sends the JSON
 * command from TEXTBOX_COMMAND with the event callback, and BTN_SCAN_Click starts a scan with the
 * notify callback; both pass the form's window handle, and the callbacks use it to find the form
 * again. Callbacks can arrive off the UI thread, so logging, progress, warmup and image display
 * re-post themselves through BeginInvoke. When a recognition string arrives while a stay is
 * selected (mObjCurent), the parsed fields are saved to the guest, an old/new trace entry is
 * written, the row is refreshed and the scan image is stored.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Newtonsoft.Json;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Xceed.Grid;
using Xceed.Grid.Collections;

namespace LibWFXDemo_VB
{
    public partial class FormDemo : Form
    {
        /// <summary>
        /// Warmup countdown window; null while no countdown is showing, created by the first
        /// nonzero countdown event and closed when the countdown reaches 0.
        /// </summary>
        private FormWarmup m_warmupForm;
        /// <summary>
        /// Countdown value from the first nonzero warmup event, used as 100% when computing the
        /// progress position; it is nonzero whenever m_warmupForm exists.
        /// </summary>
        private int m_nWarmupTotalTime;
        /// <summary>
        /// Counter shared by the file-path branch of LibWFXCallBack_Notify and HandleDrawImage; its
        /// parity picks the picture box, so odd counts go to PIC_IMAGE1 and even counts to
        /// PIC_IMAGE2.
        /// </summary>
        private int m_nCount;
        /// <summary>
        /// The event and notify delegates are kept in fields so they stay reachable for as long as
        /// the native library may call them; a delegate that only lived in a local could be
        /// collected while native code still holds its pointer.
        /// </summary>
        private DeviceWrapper.LIBWFXEVENTCB m_CBEvent;
        private DeviceWrapper.LIBWFXCB m_CBNotify;
        /// <summary>
        /// Path of the last image file reported by the scanner; it is saved with the scan picture
        /// record and is not cleared when a raw-data image arrives.
        /// </summary>
        private string sPathImage;
        /// <summary>
        /// The backing fields for CurrCell, CurrRow and CurrCol are only written through their
        /// properties, so the Click handler moves with the current element.
        /// </summary>
        [AccessedThroughProperty("CurrCell")]
        private Cell _CurrCell;
        [AccessedThroughProperty("CurrRow")]
        private DataRow _CurrRow;
        private Row RowEdit;
        [AccessedThroughProperty("CurrCol")]
        private Column _CurrCol;
        /// <summary>
        /// The in-house stay picked in the grid; scan results are saved against it, and nothing is
        /// saved while it is null.
        /// </summary>
        private BFOInHouseRoom05.BFOInHouseMini mObjCurent;
        /// <summary>
        /// Set to true while the grid is being built or cleared so the current-cell, column and row
        /// handlers ignore the change events this raises.
        /// </summary>
        public bool Is_PreparingGrid;
        /// <summary>
        /// Field names of the grid columns; ShowToXceedGrid addresses row cells by these names, so
        /// they must match the columns AddColumnToGrid creates.
        /// </summary>
        private const string MG_RM = "MG_RM";
        private const string MG_FIRSTNAME = "MG_FIRSTNAME";
        private const string MG_LASTNAME = "MG_LASTNAME";
        private const string MG_PASSPORT = "MG_PASSPORT";
        private const string MG_DATE_EXPRY = "MG_DATE_EXPRY";
        private const string MG_BIRTHDAY = "MG_BIRTHDAY";
        private const string MG_NATIONAL = "MG_NATIONAL";
        private const string MG_SEX = "MG_SEX";
        private const string MG_GROUPCODE = "MG_GROUPCODE";
        private const string MG_COMPANY = "MG_COMPANY";
        public const string FORMAT_DATE_TIME = "ddMMMyyyy";
        /// <summary>
        /// Concatenated with APP_ASSEMBLY_NAME to form the application name for the settings store
        /// used by TECS_GET_SETTING and TECS_SAVE_SETTING.
        /// </summary>
        public const string APP_ROOT_NAME = "FOManagement";
        public const string APP_ASSEMBLY_NAME = "TelviBexScanPassport";

        /// <summary>
        /// Imports RtlMoveMemory from kernel32 to copy Length bytes between two unmanaged
        /// addresses; DrawImage uses it to copy the scanner's raw pixels into its own buffer.
        /// </summary>
        [DllImport("kernel32", EntryPoint = "RtlMoveMemory", SetLastError = true, ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi)]
        public static extern void CopyMemory(IntPtr Destination, IntPtr Source, int Length);

        /// <summary>
        /// The current grid cell; its setter keeps exactly one Click subscription, on the cell that
        /// is current now.
        /// </summary>
        private Cell CurrCell
        {
            get
            {
                return this._CurrCell;
            }
            // Synchronized locks on the form instance for the setter; the old cell is unsubscribed
            // before the field changes, which works with a fresh delegate because delegates
            // compare equal by target and method.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = new EventHandler(this.CurrCell_Click);
                VisualGridElement visualGridElement = this._CurrCell;
                if (visualGridElement != null)
                    visualGridElement.Click -= eventHandler;
                this._CurrCell = value;
                visualGridElement = this._CurrCell;
                if (visualGridElement == null)
                    return;
                visualGridElement.Click += eventHandler;
            }
        }

        /// <summary>
        /// The current grid data row, with the same Click re-subscription rule as CurrCell;
        /// assigning null only detaches the handler from the previous row.
        /// </summary>
        private DataRow CurrRow
        {
            get
            {
                return this._CurrRow;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler eventHandler = new EventHandler(this.CurrRow_Click);
                VisualGridElement visualGridElement = this._CurrRow;
                if (visualGridElement != null)
                    visualGridElement.Click -= eventHandler;
                this._CurrRow = value;
                visualGridElement = this._CurrRow;
                if (visualGridElement == null)
                    return;
                visualGridElement.Click += eventHandler;
            }
        }

        /// <summary>
        /// Stores the current grid column only; unlike CurrCell and CurrRow it attaches no event
        /// handler.
        /// </summary>
        private Column CurrCol
        {
            get
            {
                return this._CurrCol;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._CurrCol = value;
            }
        }

        /// <summary>
        /// Native event callback registered by BTN_SET_Click; it resolves the form from pUserDef,
        /// the window handle passed with LibWFX_SetProperty, and logs or dispatches the event.
        /// Warmup, scan progress and the device button are forwarded to handlers that marshal to
        /// the UI thread.
        /// </summary>
        public void LibWFXCallBack_Event(DeviceWrapper.ENUM_LIBWFX_EVENT_CODE enEventCode, int nParam, IntPtr pUserDef)
        {
            FormDemo formDemo = (FormDemo)Control.FromHandle(pUserDef);
            switch (enEventCode)
            {
                // For paper detection nParam tells the kind of document: 0 logs paper, 1 passport,
                // 2 card; any other value logs nothing.
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_PAPER_DETECTED:
                    if (nParam == 0)
                    {
                        formDemo.WriteLog("LIBWFX_EVENT_PAPER_DETECTED");
                        break;
                    }
                    if (nParam == 1)
                    {
                        formDemo.WriteLog("LIBWFX_EVENT_PASSPORT_DETECTED");
                        break;
                    }
                    if (nParam != 2)
                        break;
                    formDemo.WriteLog("LIBWFX_EVENT_CARD_DETECTED");
                    break;
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_NO_PAPER:
                    formDemo.WriteLog("LIBWFX_EVENT_NO_PAPER");
                    break;
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_PAPER_JAM:
                    formDemo.WriteLog("LIBWFX_EVENT_PAPER_JAM");
                    break;
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_MULTIFEED:
                    formDemo.WriteLog("LIBWFX_EVENT_MULTIFEED");
                    break;
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_NO_CALIBRATION_DATA:
                    formDemo.WriteLog("LIBWFX_EVENT_NO_CALIBRATION_DATA");
                    break;
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_WARMUP_COUNTDOWN:
                    formDemo.HandleWarmupProgress(nParam);
                    break;
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_SCAN_PROGRESS:
                    formDemo.HandleScanProgress(nParam);
                    break;
                // A press on the device button starts a scan exactly as the Scan button would.
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_BUTTON_DETECTED:
                    formDemo.HandleStartScan();
                    break;
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_PAPER_FEEDING_ERROR:
                    formDemo.WriteLog("LIBWFX_EVENT_PAPER_FEEDING_ERROR");
                    break;
                // nParam 0 logs the [0] variant; every other value logs the [1] variant.
                case DeviceWrapper.ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_UVSECURITY_DETECTED:
                    if (nParam == 0)
                    {
                        formDemo.WriteLog("LIBWFX_EVENT_UVSECURITY_DETECTED[0]");
                        break;
                    }
                    formDemo.WriteLog("LIBWFX_EVENT_UVSECURITY_DETECTED[1]");
                    break;
            }
        }

        /// <summary>
        /// Native notify callback registered by BTN_SCAN_Click. For image info, pParam1 carries the
        /// image (a file path string or a raw image structure) and pParam2 the recognition text;
        /// for exceptions, pParam1 is the code itself and pParam2 the message.
        /// </summary>
        public void LibWFXCallBack_Notify(DeviceWrapper.ENUM_LIBWFX_NOTIFY_CODE enNotifyCode, IntPtr pUserDef, IntPtr pParam1, IntPtr pParam2)
        {
            FormDemo formDemo = (FormDemo)Control.FromHandle(pUserDef);
            if (enNotifyCode == DeviceWrapper.ENUM_LIBWFX_NOTIFY_CODE.LIBWFX_NOTIFY_IMG_INFO)
            {
                Bitmap bitmap = null;
                if (pParam1 != IntPtr.Zero)
                {
                    // The raw-data mode is detected by an exact, case-sensitive search of the
                    // command text, so a spaced form such as "rawdata": true is treated as
                    // file-path mode.
                    if (TEXTBOX_COMMAND.Text.IndexOf("\"rawdata\":true") == -1)
                    {
                        string str = Marshal.PtrToStringUni(pParam1);
                        sPathImage = str;
                        formDemo.WriteLog(str);
                        // PDF and TIFF outputs are only logged; other files are shown in the
                        // alternating picture boxes and loaded into bitmap for saving. The
                        // extension test is case-sensitive.
                        if (!str.Contains(".pdf") & !str.Contains(".tif"))
                        {
                            checked { ++formDemo.m_nCount; }
                            // Count 1 fills PIC_IMAGE1, count 2 PIC_IMAGE2, count 3 PIC_IMAGE1
                            // again, sharing the counter with HandleDrawImage.
                            if (formDemo.m_nCount % 2 == 1)
                                formDemo.PIC_IMAGE1.Load(str);
                            else
                                formDemo.PIC_IMAGE2.Load(str);
                            bitmap = new Bitmap(str);
                        }
                    }
                    else
                    {
                        // A null result falls back to a default-initialized structure before it is
                        // handed to DrawImage; on this path bitmap stays null.
                        object rawInfo = Marshal.PtrToStructure(pParam1, typeof(DeviceWrapper.ST_IMAGE_INFO));
                        DeviceWrapper.ST_IMAGE_INFO stImgInfo;
                        if (rawInfo == null)
                            stImgInfo = new DeviceWrapper.ST_IMAGE_INFO();
                        else
                            stImgInfo = (DeviceWrapper.ST_IMAGE_INFO)rawInfo;
                        DrawImage(stImgInfo);
                    }
                }
                if (pParam2 != IntPtr.Zero)
                {
                    string str = Marshal.PtrToStringUni(pParam2);
                    string Origin = str;
                    // CompareString treats null as an empty string, so an empty recognition result
                    // skips parsing and is only logged.
                    if (Operators.CompareString(Origin, "", false) != 0)
                    {
                        string PassportNo = null;
                        string sFisrtName = null;
                        string sLastName = null;
                        string sNational = null;
                        string sBirthday = null;
                        string sIDCard = null;
                        string sSex = null;
                        string sDateOfExpry = null;
                        string sIssueState = null;
                        string sNativeName = null;
                        // GetInformation can fail partway, leaving later fields null; the date
                        // conversions below still run and show their own error box before
                        // returning the fallback date.
                        bool bParsed = GetInformation(Origin, ref PassportNo, ref sFisrtName, ref sLastName, ref sNational, ref sBirthday, ref sIDCard, ref sSex, ref sDateOfExpry, ref sIssueState, ref sNativeName);
                        DateTime dateBirth = ConvertStringToDate(sBirthday);
                        DateTime date_expry = ConvertStringToDate(sDateOfExpry);
                        // Saving needs both a complete parse and a stay selected in the grid.
                        if (bParsed && mObjCurent != null)
                        {
                            int iQuocgia = 0;
                            // The nationality code is matched against the country list; when no
                            // code matches, the country ID stays 0.
                            BLData60.BLMaTenParent mItem = Get_QuocGia(sNational);
                            if (mItem != null)
                                iQuocgia = mItem.ID;

                            BFOGuest05.BFOGuest.ScanPassport_Save(ref mMain.SQLOpen, mObjCurent.GuestID, ref sFisrtName, ref sLastName, ref dateBirth, ref iQuocgia, ref PassportNo, ref date_expry, ref sIDCard);

                            BFOInHouseRoom05.BFOInHouseRoom mTracing = new BFOInHouseRoom05.BFOInHouseRoom();
                            mTracing.DBWork = mMain.SQLOpen;
                            mTracing.ID = mObjCurent.ID;
                            mTracing.NguoiDung = mMain.mObjUserLogin;
                            // The trace entry records old and new name, birthday and passport as
                            // two text lines; the date, double and integer slots are passed
                            // neutral values because only the text changes are logged.
                            string sOld = "OLD: Guest First Name: " + mObjCurent.GuestFirstName + " - Last Name: " + mObjCurent.GuestLastName + " - Birthday: " + Conversions.ToString(mObjCurent.Birthday) + " - Passport No: " + mObjCurent.Passport;
                            string sNew = "NEW: Guest First Name: " + sFisrtName + " - Last Name: " + sLastName + " - Birthday: " + Conversions.ToString(dateBirth) + " - Passport No: " + PassportNo;
                            BSHotelSercurity.BSTraceInHouse.TypeActionCode enumAction = BSHotelSercurity.BSTraceInHouse.TypeActionCode.UPDATE_INHOUSE_GUEST;
                            DateTime dOldDate = new DateTime(599266080000000000L);
                            DateTime dNewDate = new DateTime(599266080000000000L);
                            double dOldDouble = 0.0;
                            double dNewDouble = 0.0;
                            int iOldInteger = 0;
                            int iNewInteger = 0;
                            mTracing.WriteValueChange(ref enumAction, sOld, sNew, ref dOldDate, ref dNewDate, ref dOldDouble, ref dNewDouble, ref iOldInteger, ref iNewInteger);
                            // CurrRow is a property and cannot be passed by ref, so the stay and
                            // row go through locals and are copied back after the refresh.
                            BFOInHouseRoom05.BFOInHouseMini obj = mObjCurent;
                            DataRow row = CurrRow;
                            ShowToXceedGrid(ref obj, ref row);
                            CurrRow = row;
                            mObjCurent = obj;

                            // Stores the scan image record linked to the stay, its guest and its
                            // GUID; PassImage is null when the image came as raw data or as a PDF
                            // or TIFF file.
                            BFOGuest05.DATA_FOGuestPassport mScanPicture = new BFOGuest05.DATA_FOGuestPassport();
                            mScanPicture.DBWork = mMain.SQLOpen;
                            mScanPicture.NguoiDung = mMain.mObjUserLogin;
                            mScanPicture.NguoiDung2 = mMain.mObjUserLogin;
                            mScanPicture.PathOfImage = sPathImage;
                            mScanPicture.PassImage = bitmap;
                            mScanPicture.Parent = mObjCurent.ID;
                            mScanPicture.ParentGuest = mObjCurent.GuestID;
                            mScanPicture.ParentGUID = mObjCurent.GUID;
                            mScanPicture.Save();
                        }

                    }
                    // The raw recognition text is logged whether or not it was saved.
                    formDemo.WriteLog(str);
                }
            }
            else if (enNotifyCode == DeviceWrapper.ENUM_LIBWFX_NOTIFY_CODE.LIBWFX_NOTIFY_EXCEPTION)
            {
                // Here pParam1 is not dereferenced: the pointer's value is the exception code.
                DeviceWrapper.ENUM_LIBWFX_EXCEPTION_CODE enumLibwfxExceptionCode = (DeviceWrapper.ENUM_LIBWFX_EXCEPTION_CODE)pParam1.ToInt32();
                string str;
                // PDF and TIFF save completions get a [SAVE_FINISHED] suffix; every other
                // exception logs only the message text.
                if (enumLibwfxExceptionCode == DeviceWrapper.ENUM_LIBWFX_EXCEPTION_CODE.LIBWFX_EXC_PDF_SAVE_FINSIHED | enumLibwfxExceptionCode == DeviceWrapper.ENUM_LIBWFX_EXCEPTION_CODE.LIBWFX_EXC_TIFF_SAVE_FINSIHED)
                {
                    str = Marshal.PtrToStringUni(pParam2) + "[SAVE_FINISHED]";
                }
                else
                {
                    str = Marshal.PtrToStringUni(pParam2);
                }
                formDemo.WriteLog(str);
            }
        }

        /// <summary>
        /// Linear search of mMain.mColAllQuocGia for the first entry whose trimmed, upper-cased
        /// code equals the trimmed, upper-cased sMa; returns null when none matches or the list is
        /// empty. sMa must not be null.
        /// </summary>
        private BLData60.BLMaTenParent Get_QuocGia(string sMa)
        {
            BLData60.BLMaTenParent mItem = null;
            IEnumerator enumerator = null;
            try
            {
                enumerator = mMain.mColAllQuocGia.GetEnumerator();
                while (enumerator.MoveNext())
                {
                    BLData60.BLMaTenParent mItem2 = (BLData60.BLMaTenParent)enumerator.Current;
                    if (Operators.CompareString(mItem2.Ma.Trim().ToUpper(), sMa.Trim().ToUpper(), false) == 0)
                    {
                        mItem = mItem2;
                        break;
                    }
                }
            }
            finally
            {
                // The enumerator is disposed only when its type implements IDisposable.
                if (enumerator is IDisposable)
                    (enumerator as IDisposable).Dispose();
            }

            return mItem;
        }

        /// <summary>
        /// ColorPalette has no public constructor, so a 1x1 indexed bitmap of a matching depth is
        /// created just to obtain a palette of the right size. Up to 2 colors gives a 1bpp palette
        /// (2 entries), up to 16 a 4bpp palette (16) and anything larger an 8bpp palette (256).
        /// </summary>
        private object GetColorPalette(uint nColors)
        {
            PixelFormat format = PixelFormat.Format1bppIndexed;
            if ((long)(unchecked((ulong)nColors)) > 2L)
                format = PixelFormat.Format4bppIndexed;
            if ((long)(unchecked((ulong)nColors)) > 16L)
                format = PixelFormat.Format8bppIndexed;
            Bitmap bitmap = new Bitmap(1, 1, format);
            ColorPalette colorPalette = bitmap.Palette;
            bitmap.Dispose();
            return colorPalette;
        }

        /// <summary>
        /// Builds a managed bitmap from the scanner's raw pixel buffer and hands it to
        /// HandleDrawImage. The raw data is copied into a buffer this method owns, wrapped with the
        /// given stride and pixel format, then copied again into a standalone bitmap so the buffer
        /// can be freed.
        /// </summary>
        private void DrawImage(DeviceWrapper.ST_IMAGE_INFO stImgInfo)
        {
            uint ulPixel = stImgInfo.ulPixel;
            uint ulLine = stImgInfo.ulLine;
            // The buffer size is bytes per line times line count; for 3000 bytes per line and 2000
            // lines that is 6,000,000 bytes. The checked multiplication throws instead of
            // wrapping.
            uint nImageSize = checked(stImgInfo.ulPerLawByte * stImgInfo.ulLine);
            int nStride = checked((int)stImgInfo.ulPerLawByte);
            ColorPalette colorPalette = null;
            PixelFormat format = PixelFormat.Format24bppRgb;
            switch (stImgInfo.enColorMode)
            {
                // Black and white uses a two-entry palette with index 0 black and index 1 white.
                case DeviceWrapper.ENUM_LIBWFX_COLOR_MODE.LIBWFX_COLOR_MODE_BW:
                    format = PixelFormat.Format1bppIndexed;
                    colorPalette = (ColorPalette)GetColorPalette(2U);
                    colorPalette.Entries[0] = Color.FromArgb(byte.MaxValue, 0, 0, 0);
                    colorPalette.Entries[1] = Color.FromArgb(byte.MaxValue, byte.MaxValue, byte.MaxValue, byte.MaxValue);
                    break;
                // Gray uses an 8bpp palette filled as a ramp, entry i holding the gray (i, i, i)
                // for i from 0 to 255.
                case DeviceWrapper.ENUM_LIBWFX_COLOR_MODE.LIBWFX_COLOR_MODE_GRAY:
                    format = PixelFormat.Format8bppIndexed;
                    colorPalette = (ColorPalette)GetColorPalette(256U);
                    int index = 0;
                    do
                    {
                        colorPalette.Entries[index] = Color.FromArgb(byte.MaxValue, index, index, index);
                        checked { ++index; }
                    }
                    while (index <= (int)byte.MaxValue);
                    break;
                // Color data is taken as 24bpp RGB with no palette; an unknown color mode also
                // stays 24bpp.
                case DeviceWrapper.ENUM_LIBWFX_COLOR_MODE.LIBWFX_COLOR_MODE_COLOR:
                    format = PixelFormat.Format24bppRgb;
                    break;
            }
            // Convert.ToInt32 throws OverflowException for a size above int.MaxValue, before
            // anything is allocated.
            IntPtr pBuffer = Marshal.AllocHGlobal(Convert.ToInt32(nImageSize));
            FormDemo.CopyMemory(pBuffer, stImgInfo.pRawDate, checked((int)nImageSize));
            // A bitmap built on a scan0 pointer reads from that memory rather than owning it, so
            // pBuffer must outlive bmpRaw.
            Bitmap bmpRaw = checked(new Bitmap((int)ulPixel, (int)ulLine, nStride, format, pBuffer));
            // The palette returned by Bitmap.Palette is a copy, so the edited palette only takes
            // effect once assigned back to the bitmap.
            if (stImgInfo.enColorMode != DeviceWrapper.ENUM_LIBWFX_COLOR_MODE.LIBWFX_COLOR_MODE_COLOR)
                bmpRaw.Palette = colorPalette;
            // The copy owns its pixels, which is what allows bmpRaw to be disposed and pBuffer
            // freed right after, in that order.
            Bitmap bmpImage = new Bitmap(bmpRaw);
            bmpRaw.Dispose();
            Marshal.FreeHGlobal(pBuffer);
            HandleDrawImage(bmpImage);
        }

        /// <summary>
        /// Shows the database state, initializes the scan library and fills the device list, the
        /// grid columns and the country list. Missing OCR tools still count as a usable library and
        /// refresh the device list; only other errors skip that first refresh.
        /// </summary>
        private void MainForm_Load(object sender, EventArgs e)
        {
            if (mMain.SQLOpen != null && mMain.SQLOpen.State == System.Data.ConnectionState.Open)
                lblDBConect.Text = "Connected";
            else
                lblDBConect.Text = "Not Connected";

            txtDatabase.Text = mMain.mObjINIApp.DatabaseName;
            txtServer.Text = mMain.mObjINIApp.ServerName;

            m_CBEvent = new DeviceWrapper.LIBWFXEVENTCB(LibWFXCallBack_Event);
            m_CBNotify = new DeviceWrapper.LIBWFXCB(LibWFXCallBack_Notify);
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_Init();
            if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
            {
                BTN_REFRESH_Click(null, null);
                WriteLog("Status:[LibWFX_Init() Success]");
            }
            else if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_NO_OCR)
            {
                BTN_REFRESH_Click(null, null);
                WriteLog("No Recognize Tool");
            }
            else if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_NO_AVI_OCR)
            {
                BTN_REFRESH_Click(null, null);
                WriteLog("No AVI Recognize Tool");
            }
            else if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_NO_DOC_OCR)
            {
                BTN_REFRESH_Click(null, null);
                WriteLog("No DOC Recognize Tool");
            }
            else
                WriteLog("Status:[LibWFX_Init() Fail]");
            // This refresh runs after every Init result, so on the success paths the device list
            // is queried twice.
            BTN_REFRESH_Click(null, null);
            // PrepareData fills mMain.mColAllQuocGia, which Get_QuocGia later searches when a scan
            // is saved.
            PrepareGrid();
            PrepareData();
        }

        /// <summary>
        /// Loads every country from the DMUC_CHQuocGia source into the shared mMain.mColAllQuocGia.
        /// A load error is shown in a message box and the cursor reset. The return value is false
        /// on both paths, and the caller here ignores it.
        /// </summary>
        private bool PrepareData()
        {
            bool functionReturnValue = false;
            try
            {
                //Tim tat ca quoc gia
                mMain.mColAllQuocGia = new BLData60.BLColMaTenParent("DMUC_CHQuocGia");
                mMain.mColAllQuocGia.DBWork = mMain.SQLOpen;
                mMain.mColAllQuocGia.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.METHOD_BOTH;
                mMain.mColAllQuocGia.LoadAll();
            }
            catch (Exception ex)
            {
                this.Cursor = Cursors.Default;
                MessageBox.Show(ex.Message.ToString(), mMain.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }

            return functionReturnValue;
        }

        /// <summary>
        /// The device is closed before the library is de-initialized.
        /// </summary>
        private void MainForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            DeviceWrapper.LibWFX_CloseDevice();
            DeviceWrapper.LibWFX_DeInit();
        }

        /// <summary>
        /// Asks the library for the device list as a JSON array of names, replaces the combo items
        /// with it and selects the first. With an empty array, setting SelectedIndex to 0 throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        private void BTN_REFRESH_Click(object sender, EventArgs e)
        {
            IntPtr pDeviceList = IntPtr.Zero;
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_GetDeviesList(ref pDeviceList);
            List<string> col = new List<string>();
            if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
            {
                col = JsonConvert.DeserializeObject<List<string>>(Marshal.PtrToStringUni(pDeviceList));
                CMB_DEVICE_LIST.Items.Clear();
                CMB_DEVICE_LIST.Items.AddRange(col.ToArray());
                // Selecting an item raises the combo's SelectedIndexChanged event.
                CMB_DEVICE_LIST.SelectedIndex = 0;
            }
            else if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_NO_DEVICES)
                WriteLog("No Device.");
            else
                WriteLog("Status:[LibWFX_GetDeviesList() Fail]");
        }

        /// <summary>
        /// Appends a line to the log box and scrolls to the end. From a non-UI thread it re-posts
        /// itself with BeginInvoke and returns at once, so callbacks never wait for the UI.
        /// </summary>
        private void WriteLog(string szMsg)
        {
            if (TEXT_LOG.InvokeRequired)
            {
                WriteLogCB writeLogCb = new WriteLogCB(WriteLog);
                this.BeginInvoke(writeLogCb, new object[1] { szMsg });
            }
            else
            {
                TEXT_LOG.Text = TEXT_LOG.Text + szMsg;
                TEXT_LOG.Text = TEXT_LOG.Text + Environment.NewLine;
                TEXT_LOG.SelectionStart = TEXT_LOG.Text.Length;
                TEXT_LOG.ScrollToCaret();
            }
        }

        /// <summary>
        /// Shows a bitmap from DrawImage in the alternating picture boxes on the UI thread and
        /// disposes the image it replaces. Each call advances m_nCount, so odd counts land in
        /// PIC_IMAGE1 and even counts in PIC_IMAGE2.
        /// </summary>
        private void HandleDrawImage(Bitmap bmpImage)
        {
            if (PIC_IMAGE1.InvokeRequired)
            {
                HandleDrawImageCB handleDrawImageCb = new HandleDrawImageCB(HandleDrawImage);
                this.BeginInvoke(handleDrawImageCb, new object[1] { bmpImage });
            }
            else
            {
                checked { ++m_nCount; }
                Image oldImage;
                if (m_nCount % 2 == 1)
                {
                    oldImage = PIC_IMAGE1.Image;
                    PIC_IMAGE1.Image = bmpImage;
                }
                else
                {
                    oldImage = PIC_IMAGE2.Image;
                    PIC_IMAGE2.Image = bmpImage;
                }
                if (oldImage != null)
                    oldImage.Dispose();
            }
        }

        /// <summary>
        /// Applies the JSON command with the event callback and this form's handle, which returns
        /// as pUserDef in LibWFXCallBack_Event. A scan is then started whether or not the command
        /// was accepted.
        /// </summary>
        private void BTN_SET_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_SetProperty(TEXTBOX_COMMAND.Text, m_CBEvent, Handle);
            if (enumLibwfxErrcode != DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
                WriteLog("Status:[LibWFX_SetProperty() Fail [" + enumLibwfxErrcode.ToString() + "]]");
            else
                WriteLog("Device Ready!");
            BTN_SCAN_Click(null, null);
        }

        /// <summary>
        /// Fills the command box with the default JSON for the chosen device; SelectedItem must not
        /// be null.
        /// </summary>
        private void CMB_DEVICE_LIST_SelectedIndexChanged(object sender, EventArgs e)
        {
            string szDefJson = "";
            SetDefaultJsonCommand(CMB_DEVICE_LIST.SelectedItem.ToString(), ref szDefJson);
            TEXTBOX_COMMAND.Text = szDefJson;
        }

        /// <summary>
        /// Appends a default JSON command for szDevName to szDefJson; the caller passes an empty
        /// string, so the result is the whole command. Device names choose the source, autoscan and
        /// passport recognition. For 7C1U the result is
        /// {"device-name":"7C1U","source":"Sheetfed-Duplex","autoscan":true,"recognize-type":"passport"};
        /// an unlisted name falls back to ADF-Duplex with autoscan.
        /// </summary>
        private void SetDefaultJsonCommand(string szDevName, ref string szDefJson)
        {
            if (Operators.CompareString(szDevName, "A61", false) == 0 | Operators.CompareString(szDevName, "A62", false) == 0 | Operators.CompareString(szDevName, "A63", false) == 0 | Operators.CompareString(szDevName, "A64", false) == 0)
            {
                szDefJson = szDefJson + "{\"device-name\":\"";
                szDefJson += szDevName;
                szDefJson += "\",\"source\":\"Camera\",\"autoscan\":true,\"recognize-type\":\"passport\"}";
            }
            else if (Operators.CompareString(szDevName, "7C1U", false) == 0 | Operators.CompareString(szDevName, "7C8U", false) == 0 | Operators.CompareString(szDevName, "7C9U", false) == 0 | Operators.CompareString(szDevName, "7CAU", false) == 0 | Operators.CompareString(szDevName, "773U", false) == 0)
            {
                szDefJson = szDefJson + "{\"device-name\":\"";
                szDefJson += szDevName;
                szDefJson += "\",\"source\":\"Sheetfed-Duplex\",\"autoscan\":true,\"recognize-type\":\"passport\"}";
            }
            else if (Operators.CompareString(szDevName, "776U", false) == 0)
            {
                szDefJson = szDefJson + "{\"device-name\":\"";
                szDefJson += szDevName;
                szDefJson += "\",\"source\":\"Sheetfed-Duplex\"}";
            }
            else if (Operators.CompareString(szDevName, "74RU", false) == 0 | Operators.CompareString(szDevName, "74BU", false) == 0 | Operators.CompareString(szDevName, "7P1U", false) == 0 | Operators.CompareString(szDevName, "M11U", false) == 0)
            {
                szDefJson = szDefJson + "{\"device-name\":\"";
                szDefJson += szDevName;
                szDefJson += "\",\"source\":\"Sheetfed-Front\",\"autoscan\":true}";
            }
            else if (Operators.CompareString(szDevName, "256U", false) == 0 | Operators.CompareString(szDevName, "271U", false) == 0 | Operators.CompareString(szDevName, "261U", false) == 0 | Operators.CompareString(szDevName, "BAG", false) == 0 | Operators.CompareString(szDevName, "7K1U", false) == 0 | Operators.CompareString(szDevName, "6C6U", false) == 0 | Operators.CompareString(szDevName, "BB1U", false) == 0 | Operators.CompareString(szDevName, "BAGU", false) == 0 | Operators.CompareString(szDevName, "2B2U", false) == 0 | Operators.CompareString(szDevName, "2B3U", false) == 0)
            {
                szDefJson = szDefJson + "{\"device-name\":\"";
                szDefJson += szDevName;
                szDefJson += "\",\"source\":\"Flatbed\"}";
            }
            else
            {
                szDefJson = szDefJson + "{\"device-name\":\"";
                szDefJson += szDevName;
                szDefJson += "\",\"source\":\"ADF-Duplex\",\"autoscan\":true}";
            }
        }

        /// <summary>
        /// Starts scanning with the notify callback and this form's handle; images and recognition
        /// text then arrive through LibWFXCallBack_Notify.
        /// </summary>
        private void BTN_SCAN_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_StartScan(m_CBNotify, Handle);
            if (enumLibwfxErrcode != DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
                WriteLog("Status:[LibWFX_StartScan() Fail [" + enumLibwfxErrcode.ToString() + "]]");
            else
                WriteLog("Start Scan!");
        }

        /// <summary>
        /// Logs the file list string from the library; the error code is not checked, and a pointer
        /// left at zero converts to null and logs an empty line.
        /// </summary>
        private void BTN_FILELIST_Click(object sender, EventArgs e)
        {
            IntPtr pFileList = IntPtr.Zero;
            DeviceWrapper.LibWFX_GetFileList(ref pFileList);
            WriteLog(Marshal.PtrToStringUni(pFileList));
        }

        /// <summary>
        /// Any result other than FILE_NO_EXIST or FAIL is reported as success.
        /// </summary>
        private void BTN_RMFILE_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_RemoveFile(TEXT_FILENAME.Text.ToString());
            if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FILE_NO_EXIST)
                WriteLog("No Files Exist");
            else if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL)
                WriteLog("Remove File Failed");
            else
                WriteLog("Remove File OK");
        }

        /// <summary>
        /// Reads the current ECO time with mode 0, passes it by reference to the FormECO dialog,
        /// then writes the value back with mode 1.
        /// </summary>
        private void BTN_ECO_Click(object sender, EventArgs e)
        {
            uint nectime = 0;
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_ECOControl(ref nectime, 0);
            if (enumLibwfxErrcode != DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
            {
                WriteLog("Status:[LibWFX_ECOControl() Fail [" + enumLibwfxErrcode.ToString() + "]]");
            }
            else
            {
                new FormECO(nectime).ShowDialog(ref nectime);
                DeviceWrapper.LibWFX_ECOControl(ref nectime, 1);
            }
        }

        private void BTN_PAPERREADY_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_PaperReady();
            if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
                WriteLog("Paper is ready!");
            else if (enumLibwfxErrcode == DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_PAPER_NOT_READY)
                WriteLog("Paper is NOT ready!");
            else
                WriteLog("Status:[LibWFX_PaperReady() Fail [" + enumLibwfxErrcode.ToString() + "]]");
        }

        private void BTN_CALIBRATE_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_Calibrate();
            if (enumLibwfxErrcode != DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
                WriteLog("Status:[LibWFX_Calibrate() Fail [" + enumLibwfxErrcode.ToString() + "]]");
            else
                WriteLog("Status:[LibWFX_Calibrate() Success");
        }

        /// <summary>
        /// Shows warmup progress on the UI thread. The first nonzero countdown opens the window and
        /// becomes the total; each event sets the bar to 100 minus the remaining share, so with a
        /// total of 60 a countdown of 15 gives 100 - 25 = 75. A countdown of 0 closes the window
        /// once its handle exists.
        /// </summary>
        private void HandleWarmupProgress(int nProgress)
        {
            if (this.InvokeRequired)
            {
                HandleWarmupProgressCB warmupProgressCb = new HandleWarmupProgressCB(HandleWarmupProgress);
                this.BeginInvoke(warmupProgressCb, new object[1] { nProgress });
            }
            else
            {
                // A 0 event with no window open creates nothing, so the later division only ever
                // runs with a nonzero total.
                if (Information.IsNothing(m_warmupForm) & nProgress != 0)
                {
                    m_warmupForm = new FormWarmup();
                    m_warmupForm.Show();
                    m_nWarmupTotalTime = nProgress;
                }
                if (!Information.IsNothing(m_warmupForm))
                    m_warmupForm.SetWarmupProgressPos(checked((int)Math.Round(100.0 - (nProgress * 100) / (double)m_nWarmupTotalTime)));
                if (nProgress != 0 || Information.IsNothing(m_warmupForm) || !m_warmupForm.IsHandleCreated)
                    return;
                m_warmupForm.Close();
                m_warmupForm = null;
            }
        }

        /// <summary>
        /// Event handlers are wired before InitializeComponent, and the grid licence key is set
        /// before the designer creates the grid.
        /// </summary>
        public FormDemo()
        {
            Load += new EventHandler(MainForm_Load);
            FormClosed += new FormClosedEventHandler(MainForm_FormClosed);
            FormClosing += frmListviewGrid_FormClosing;
            m_nWarmupTotalTime = 0;
            m_nCount = 0;
            Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX";

            InitializeComponent();
        }

        /// <summary>
        /// Shows scan percentage on the UI thread; the value must lie within the progress bar's
        /// range or setting Value throws.
        /// </summary>
        private void HandleScanProgress(int nProgress)
        {
            if (this.InvokeRequired)
            {
                HandleScanProgressCB handleScanProgressCb = new HandleScanProgressCB(HandleScanProgress);
                this.BeginInvoke(handleScanProgressCb, new object[1] { nProgress });
            }
            else
            {
                LABEL_PROGRESS.Text = nProgress.ToString() + "%";
                PROGRESS_BAR.Value = nProgress;
            }
        }

        /// <summary>
        /// Runs the Scan button logic on the UI thread when the device button is pressed; the
        /// sender passed is only a placeholder object.
        /// </summary>
        private void HandleStartScan()
        {
            if (this.InvokeRequired)
            {
                HandleStartScanCB handleStartScanCb = new HandleStartScanCB(HandleStartScan);
                this.BeginInvoke(handleStartScanCb);
            }
            else
                BTN_SCAN_Click(VariantType.Null, EventArgs.Empty);
        }

        /// <summary>
        /// The checkbox chooses backward ejection; unchecked ejects forward.
        /// </summary>
        private void BTN_EJECT_PAPER_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_EJECT_DIRECTION direction;
            if (CHK_EJECT_DIRECT.Checked)
                direction = DeviceWrapper.ENUM_LIBWFX_EJECT_DIRECTION.LIBWFX_EJECT_BACKWARDING;
            else
                direction = DeviceWrapper.ENUM_LIBWFX_EJECT_DIRECTION.LIBWFX_EJECT_FORWARDING;
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_EjectPaperControl(direction);
            if (enumLibwfxErrcode != DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
                WriteLog("Status:[LibWFX_EjectPaperControl() Fail [" + enumLibwfxErrcode.ToString() + "]]");
            else
                WriteLog("Status:[LibWFX_EjectPaperControl() Success");
        }

        /// <summary>
        /// On success the paper state comes back as an event code and is logged by its enum name.
        /// </summary>
        private void BTN_PAPERSTATUS_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_EVENT_CODE enumLibwfxEventCode = default;
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_GetPaperStatus(ref enumLibwfxEventCode);
            if (enumLibwfxErrcode != DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
                WriteLog("Status:[LibWFX_GetPaperStatus() Fail [" + enumLibwfxErrcode.ToString() + "]]");
            else
                WriteLog("Status:[LibWFX_GetPaperStatus() Success [" + enumLibwfxEventCode.ToString() + "]]");
        }

        private void BTN_CAMERACALIBRATE_Click(object sender, EventArgs e)
        {
            DeviceWrapper.ENUM_LIBWFX_ERRCODE enumLibwfxErrcode = DeviceWrapper.LibWFX_CameraCalibrate();
            if (enumLibwfxErrcode != DeviceWrapper.ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK)
                WriteLog("Status:[LibWFX_CameraCalibrate() Fail [" + enumLibwfxErrcode.ToString() + "]]");
            else
                WriteLog("Status:[LibWFX_CameraCalibrate() Success");
        }

        /// <summary>
        /// Cuts recognition fields out of the scanner's result text by position, from the first
        /// "DocumentNo" onward. Each field is found by its label, the first ':' and ',' after it,
        /// and the configured offsets mMain.nIndex1 and nIndex2; returns false on any exception,
        /// keeping fields already filled. With ':' at 10, ',' at 15, nIndex1 2 and nIndex2 3, the
        /// value starts at 12 and is 15 - 13 = 2 characters long.
        /// </summary>
        private bool GetInformation(string sOrigin, ref string sPassportNo, ref string sFisrtName, ref string sLastName, ref string sNational, ref string sBirthday, ref string sIDcard, ref string sSex, ref string sDateOfExpry, ref string sIssueState, ref string sNativeName)
        {
            bool mFunction;
            int startIndex;
            int commaIndex;
            try
            {
                // Each step is logged only when mMain.sLogs, trimmed, equals LOG exactly.
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("Origin: " + sOrigin);
                // When DocumentNo is absent, IndexOf returns -1 and Substring throws, so the
                // method returns false with nothing set.
                int index = sOrigin.IndexOf("DocumentNo");
                string str = sOrigin.Substring(index, checked(sOrigin.Length - index));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("Origin Short: " + str);
                startIndex = str.IndexOf(":");
                commaIndex = str.IndexOf(",");
                sPassportNo = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("PassportNo: " + sPassportNo);
                // Labels are searched from the start of the shortened text each time, so the first
                // occurrence of each label wins regardless of order.
                index = str.IndexOf("Familyname");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                sFisrtName = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("FisrtName: " + sFisrtName);
                index = str.IndexOf("Givenname");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                sLastName = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("LastName: " + sLastName);
                index = str.IndexOf("Nationality");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                sNational = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("sNational: " + sNational);
                index = str.IndexOf("Birthday");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                sBirthday = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("Birthday: " + sBirthday);
                index = str.IndexOf("PersonalNo");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                sIDcard = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("IDcard: " + sIDcard);
                index = str.IndexOf("Sex");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                sSex = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("Sex: " + sSex);
                index = str.IndexOf("Dateofexpiry");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                sDateOfExpry = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("DateOfExpry: " + sDateOfExpry);
                // A label that is absent leaves index at -1, and IndexOf with a negative start
                // throws, so even these last fields end the parse with false; only a missing comma
                // after them is tolerated.
                index = str.IndexOf("IssueState");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                if (commaIndex > 0)
                    sIssueState = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("IssueState: " + sIssueState);
                index = str.IndexOf("NativeName");
                startIndex = str.IndexOf(":", index);
                commaIndex = str.IndexOf(",", index);
                if (commaIndex > 0)
                    sNativeName = str.Substring(checked(startIndex + mMain.nIndex1), checked(commaIndex - checked(startIndex + mMain.nIndex2)));
                if (Operators.CompareString(mMain.sLogs.Trim(), "LOG", false) == 0)
                    IxdaLio.ModLogger.LogInfo("NativeName: " + sNativeName);
                mFunction = true;
            }
            catch (Exception)
            {
                mFunction = false;
            }
            return mFunction;
        }
        /// <summary>
        /// Reads a value from the VB settings store, with application name root plus assembly,
        /// section CLASS_NAME and key mKEY, returning mDefValue when the key is absent.
        /// </summary>
        static public string TECS_GET_SETTING(ref string ROOT_NAMESPACE, ref string ASSEMBLY_NAME, ref string CLASS_NAME, ref string mKEY, string mDefValue)
        {
            return Interaction.GetSetting(ROOT_NAMESPACE + ASSEMBLY_NAME, CLASS_NAME, mKEY, mDefValue);

        }

        /// <summary>
        /// Writes mDefValue under the same application, section and key layout that
        /// TECS_GET_SETTING reads.
        /// </summary>
        static public void TECS_SAVE_SETTING(ref string ROOT_NAMESPACE, ref string ASSEMBLY_NAME, ref string CLASS_NAME, ref string mKEY, string mDefValue)
        {
            Interaction.SaveSetting(ROOT_NAMESPACE + ASSEMBLY_NAME, CLASS_NAME, mKEY, mDefValue);
        }

        /// <summary>
        /// Restores the width of every column of a grid reached by late binding through its Columns
        /// property, keyed by field name, defaulting to 50. A stored value that is not an integer
        /// makes Conversions.ToInteger throw.
        /// </summary>
        static public void GRID_SET_COLWIDTH(ref string ROOT_NAMESPACE, ref string ASSEMBLY_NAME, ref string CLASS_NAME, ref object grdControl)
        {
            Xceed.Grid.Collections.ColumnList grdColumns = (Xceed.Grid.Collections.ColumnList)NewLateBinding.LateGet(grdControl, null, "Columns", new object[0], null, null, null);
            foreach (Column col in grdColumns)
            {
                string argmKEY = col.FieldName;
                col.Width = Conversions.ToInteger(TECS_GET_SETTING(ref ROOT_NAMESPACE, ref ASSEMBLY_NAME, ref CLASS_NAME, ref argmKEY, "50").Trim());
            }
        }

        /// <summary>
        /// Restores one column's width by its field name; grdControl is not used in this overload.
        /// </summary>
        static public void GRID_SET_COLWIDTH(ref string ROOT_NAMESPACE, ref string ASSEMBLY_NAME, ref string CLASS_NAME, ref object grdControl, Column mCol)
        {
            string argmKEY = mCol.FieldName;
            mCol.Width = Conversions.ToInteger(TECS_GET_SETTING(ref ROOT_NAMESPACE, ref ASSEMBLY_NAME, ref CLASS_NAME, ref argmKEY, "50").Trim());
        }

        /// <summary>
        /// Saves the width of every column under its field name, in the section named by
        /// CLASS_NAME.
        /// </summary>
        static public void GRID_SAVE_COLWIDTH(ref string ROOT_NAMESPACE, ref string ASSEMBLY_NAME, ref string CLASS_NAME, ref object grdControl)
        {
            Xceed.Grid.Collections.ColumnList grdColumns = (Xceed.Grid.Collections.ColumnList)NewLateBinding.LateGet(grdControl, null, "Columns", new object[0], null, null, null);
            foreach (Column col in grdColumns)
            {
                string argmKEY = col.FieldName;
                TECS_SAVE_SETTING(ref ROOT_NAMESPACE, ref ASSEMBLY_NAME, ref CLASS_NAME, ref argmKEY, col.Width.ToString());
            }
        }

        static public void GRID_SAVE_COLWIDTH(ref string ROOT_NAMESPACE, ref string ASSEMBLY_NAME, ref string CLASS_NAME, ref object grdControl, Column mCol)
        {
            string argmKEY = mCol.FieldName;
            TECS_SAVE_SETTING(ref ROOT_NAMESPACE, ref ASSEMBLY_NAME, ref CLASS_NAME, ref argmKEY, mCol.Width.ToString());
        }

        /// <summary>
        /// Persists the grid column widths under this form's Name when the form closes. The ref
        /// arguments are copied back afterwards, though the save leaves them as they were.
        /// </summary>
        private void frmListviewGrid_FormClosing(object sender, FormClosingEventArgs e)
        {
            string argROOT_NAMESPACE = APP_ROOT_NAME;
            string argASSEMBLY_NAME = APP_ASSEMBLY_NAME;
            string argCLASS_NAME = this.Name;
            object argGrdControl = this.Grid;

            GRID_SAVE_COLWIDTH(ref argROOT_NAMESPACE, ref argASSEMBLY_NAME, ref argCLASS_NAME, ref argGrdControl);
            this.Grid = (Xceed.Grid.GridControl)argGrdControl;
            this.Name = argCLASS_NAME;
        }

        /// <summary>
        /// Turns a six-character value into a date: the first two digits become the year (prefixed
        /// 20 when below 30, else 19), the next two the month and the last two the day. For 850412
        /// that gives year 1985, month 4, day 12. Any failure, such as null or short input, shows
        /// the exception and returns the fixed fallback date.
        /// </summary>
        private DateTime ConvertStringToDate(string sValue)
        {
            DateTime sTemp;
            try
            {
                string sDay = sValue.Substring(0, 2);
                string sMonth = sValue.Substring(2, 2);
                string sYear = sValue.Substring(4, 2);
                int nTemp = 0;
                try
                {
                    // A non-numeric first pair leaves nTemp at 0, which picks the 20 prefix; the
                    // conversion to integer then throws into the outer handler.
                    nTemp = int.Parse(sDay);
                }
                catch (Exception)
                {
                }

                if (nTemp < 30)
                    sDay = "20" + sDay;
                else
                    sDay = "19" + sDay;
                sTemp = new DateTime(Conversions.ToInteger(sDay), Conversions.ToInteger(sMonth), Conversions.ToInteger(sYear));
                return sTemp;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());
                sTemp = new DateTime(599266080000000000L);
            }
            return sTemp;
        }

        /// <summary>
        /// The flag stays set while columns are added, so the grid change handlers ignore the
        /// events this raises.
        /// </summary>
        public void PrepareGrid()
        {
            Is_PreparingGrid = true;
            AddColumnToGrid();
            Is_PreparingGrid = false;
        }
        private void ExitInterfaceToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Button1_Click(null, null);
        }

        /// <summary>
        /// Reloads the grid with checked-in stays of the typed group code, clearing rows under the
        /// preparing flag first.
        /// </summary>
        private void Search_GroupCode_Click(object sender, EventArgs e)
        {
            BFOInHouseRoom05.BFOColInHouseMini mCol = new BFOInHouseRoom05.BFOColInHouseMini();
            mCol.DBWork = mMain.SQLOpen;
            string strGroupCode = txtGroupCode.Text.Trim();
            mCol.LoadByGroupCode(ref strGroupCode, BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom.CHECK_IN);
            Is_PreparingGrid = true;
            Grid.DataRows.Clear();
            Is_PreparingGrid = false;
            GridControl grid = Grid;
            ShowToXceedGrid(ref mCol, ref grid);
            Grid = grid;
        }

        /// <summary>
        /// Appends a new row for a stay, tagging it with the stay so row and cell handlers can
        /// recover it. Room, names, passport and birthday come from the stay's own fields, while
        /// expiry, nationality and sex come from the scanned passport data. Stays with ParentMe
        /// nonzero are drawn in magenta.
        /// </summary>
        public bool ShowToXceedGrid(ref BFOInHouseRoom05.BFOInHouseMini mObj, ref GridControl Grid)
        {
            bool functionReturnValue = false;
            DataRow row;
            string sFirstName = default;
            string sLastName = default;
            string sNational = default;
            string sOther = default;
            string sPassport = default;
            string sSex = default;
            DateTime dBirthday = default;
            DateTime dExpiry = default;
            try
            {
                row = Grid.DataRows.AddNew();
                row.Height = 20;
                row.Tag = mObj;
                row.BeginEdit();
                if (mObj.ParentMe != 0)
                {
                    row.ForeColor = System.Drawing.Color.Magenta;
                }
                else
                {
                    row.ForeColor = System.Drawing.Color.Black;
                }
                mObj.Get_ScanPassport(mObj.GuestID, ref sFirstName, ref sLastName, ref dBirthday, ref sNational, ref sOther, ref sPassport, ref dExpiry, ref sSex);
                row.Cells[MG_RM].Value = mObj.Room;
                row.Cells[MG_FIRSTNAME].Value = mObj.GuestFirstName;
                row.Cells[MG_LASTNAME].Value = mObj.GuestLastName;
                row.Cells[MG_PASSPORT].Value = mObj.Passport;
                row.Cells[MG_DATE_EXPRY].Value = dExpiry;
                row.Cells[MG_BIRTHDAY].Value = mObj.Birthday;
                row.Cells[MG_NATIONAL].Value = sNational;
                row.Cells[MG_SEX].Value = sSex;
                row.Cells[MG_GROUPCODE].Value = mObj.GroupCode;
                row.Cells[MG_COMPANY].Value = mObj.ComAgent;
                row.EndEdit();
                functionReturnValue = true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString(), mMain.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                functionReturnValue = false;
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Refreshes an existing row in place after a scan; unlike the other overloads, names,
        /// passport and birthday come from the stored scan data, so the newly saved values appear.
        /// Returns false after showing the error, for example when mRow is null.
        /// </summary>
        public bool ShowToXceedGrid(ref BFOInHouseRoom05.BFOInHouseMini mObj, ref DataRow mRow)
        {
            bool functionReturnValue = false;
            string sFirstName = default;
            string sLastName = default;
            string sNational = default;
            string sOther = default;
            string sPassport = default;
            string sSex = default;
            DateTime dBirthday = default;
            DateTime dExpiry = default;
            try
            {
                mRow.Tag = mObj;
                mRow.BeginEdit();
                if (mObj.ParentMe != 0)
                {
                    mRow.ForeColor = System.Drawing.Color.Magenta;
                }
                else
                {
                    mRow.ForeColor = System.Drawing.Color.Black;
                }
                mObj.Get_ScanPassport(mObj.GuestID, ref sFirstName, ref sLastName, ref dBirthday, ref sNational, ref sOther, ref sPassport, ref dExpiry, ref sSex);
                mRow.Cells[MG_RM].Value = mObj.Room;
                mRow.Cells[MG_FIRSTNAME].Value = sFirstName;
                mRow.Cells[MG_LASTNAME].Value = sLastName;
                mRow.Cells[MG_PASSPORT].Value = sPassport;
                mRow.Cells[MG_DATE_EXPRY].Value = dExpiry;
                mRow.Cells[MG_BIRTHDAY].Value = dBirthday;
                mRow.Cells[MG_NATIONAL].Value = sNational;
                mRow.Cells[MG_SEX].Value = sSex;
                mRow.Cells[MG_GROUPCODE].Value = mObj.GroupCode;
                mRow.Cells[MG_COMPANY].Value = mObj.ComAgent;
                mRow.EndEdit();
                functionReturnValue = true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString(), mMain.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Same fill as the appending overload but for the existing row at index nPos; an index out
        /// of range is caught and shown.
        /// </summary>
        public bool ShowToXceedGrid(ref BFOInHouseRoom05.BFOInHouseMini mObj, ref GridControl Grid, ref int nPos)
        {
            bool functionReturnValue = false;
            DataRow row;
            string sFirstName = default;
            string sLastName = default;
            string sNational = default;
            string sOther = default;
            string sPassport = default;
            string sSex = default;
            DateTime dBirthday = default;
            DateTime dExpiry = default;
            try
            {
                row = Grid.DataRows[nPos];
                row.Tag = mObj;
                row.BeginEdit();
                if (mObj.ParentMe != 0)
                {
                    row.ForeColor = System.Drawing.Color.Magenta;
                }
                else
                {
                    row.ForeColor = System.Drawing.Color.Black;
                }
                mObj.Get_ScanPassport(mObj.GuestID, ref sFirstName, ref sLastName, ref dBirthday, ref sNational, ref sOther, ref sPassport, ref dExpiry, ref sSex);
                row.Cells[MG_RM].Value = mObj.Room;
                row.Cells[MG_FIRSTNAME].Value = mObj.GuestFirstName;
                row.Cells[MG_LASTNAME].Value = mObj.GuestLastName;
                row.Cells[MG_PASSPORT].Value = mObj.Passport;
                row.Cells[MG_DATE_EXPRY].Value = dExpiry;
                row.Cells[MG_BIRTHDAY].Value = mObj.Birthday;
                row.Cells[MG_NATIONAL].Value = sNational;
                row.Cells[MG_SEX].Value = sSex;
                row.Cells[MG_GROUPCODE].Value = mObj.GroupCode;
                row.Cells[MG_COMPANY].Value = mObj.ComAgent;
                row.EndEdit();
                functionReturnValue = true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString(), mMain.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Appends one row per stay in the collection, skipping stays whose RoomType is exactly PM.
        /// A failure inside one row is shown by the per-row overload and the loop continues.
        /// </summary>
        public bool ShowToXceedGrid(ref BFOInHouseRoom05.BFOColInHouseMini mCol, ref GridControl grid)
        {
            bool functionReturnValue = false;
            try
            {
                IEnumerator enumerator = null;
                try
                {
                    enumerator = mCol.GetEnumerator();
                    while (enumerator.MoveNext())
                    {
                        BFOInHouseRoom05.BFOInHouseMini mObj = (BFOInHouseRoom05.BFOInHouseMini)enumerator.Current;
                        if (Operators.CompareString(mObj.RoomType, "PM", false) != 0)
                            ShowToXceedGrid(ref mObj, ref grid);
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                        (enumerator as IDisposable).Dispose();
                }
                functionReturnValue = true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message.ToString(), mMain.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                functionReturnValue = false;
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Reloads the grid with every checked-in stay; no progress bar is passed to the load.
        /// </summary>
        private void Button1_Click_1(object sender, EventArgs e)
        {
            BFOInHouseRoom05.BFOColInHouseMini mCol = new BFOInHouseRoom05.BFOColInHouseMini();
            mCol.DBWork = mMain.SQLOpen;
            BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom enumStatus = BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom.CHECK_IN;
            ProgressBar argOwnerBar = null;
            mCol.LoadByStatus(enumStatus, ref argOwnerBar);
            Is_PreparingGrid = true;
            Grid.DataRows.Clear();
            Is_PreparingGrid = false;
            GridControl grid = Grid;
            ShowToXceedGrid(ref mCol, ref grid);
            Grid = grid;
        }
        /// <summary>
        /// Moving the current cell re-attaches the Click handler through the CurrCell setter.
        /// </summary>
        private void Grid_CurrentCellChanged(object sender, EventArgs e)
        {
            if (!Is_PreparingGrid)
                CurrCell = Grid.CurrentCell;
        }
        private void Grid_CurrentColumnChanged(object sender, EventArgs e)
        {
            if (!Is_PreparingGrid)
            {
                // With a single data row, the row handler is run here so mObjCurent is set even
                // when the current row does not change.
                if (Grid.DataRows.Count == 1)
                    Grid_CurrentRowChanged(null, null);
                CurrCol = Grid.CurrentColumn;
            }
        }
        /// <summary>
        /// Only data rows carry a stay in Tag, so other row kinds leave the selection unchanged; a
        /// failed cast is shown in a message box.
        /// </summary>
        private void Grid_CurrentRowChanged(object sender, EventArgs e)
        {
            if (!Is_PreparingGrid)
            {
                try
                {
                    if (Grid.CurrentRow is DataRow)
                    {
                        CurrRow = (DataRow)Grid.CurrentRow;
                        mObjCurent = (BFOInHouseRoom05.BFOInHouseMini)CurrRow.Tag;
                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }
            }
        }
        /// <summary>
        /// Clicking the current row selects its stay and shows the stay ID in lblnPos.
        /// </summary>
        private void CurrRow_Click(object sender, EventArgs e)
        {
            mObjCurent = (BFOInHouseRoom05.BFOInHouseMini)CurrRow.Tag;
            lblnPos.Text = Conversions.ToString(mObjCurent.ID);
        }
        /// <summary>
        /// Clicking the current cell selects the stay of its parent row.
        /// </summary>
        private void CurrCell_Click(object sender, EventArgs e)
        {
            mObjCurent = (BFOInHouseRoom05.BFOInHouseMini)CurrCell.ParentRow.Tag;
            lblnPos.Text = Conversions.ToString(mObjCurent.ID);
        }

        /// <summary>
        /// Rejects empty, non-numeric, zero or negative reservation numbers before loading the
        /// checked-in stays of that reservation.
        /// </summary>
        private void cmdSearch_ResNo_Click(object sender, EventArgs e)
        {
            BFOInHouseRoom05.BFOColInHouseMini mCol = new BFOInHouseRoom05.BFOColInHouseMini();
            mCol.DBWork = mMain.SQLOpen;
            int nvalue = 0;
            int.TryParse(txtResNo.Text.Trim(), out nvalue);
            if (nvalue <= 0)
            {
                MessageBox.Show("Invalid Reservation Number!", mMain.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }
            int nResNo = Conversions.ToInteger(txtResNo.Text.Trim());
            BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom enumStatus = BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom.CHECK_IN;
            mCol.LoadByParent_Sort_BySOPhong_CapDo(ref nResNo, enumStatus);
            Is_PreparingGrid = true;
            Grid.DataRows.Clear();
            Is_PreparingGrid = false;
            GridControl grid = Grid;
            ShowToXceedGrid(ref mCol, ref grid);
            Grid = grid;
        }

        /// <summary>
        /// Reloads the grid with checked-in stays matching the typed room number.
        /// </summary>
        private void Search_RoomNo_Click(object sender, EventArgs e)
        {
            BFOInHouseRoom05.BFOColInHouseMini mCol = new BFOInHouseRoom05.BFOColInHouseMini();
            mCol.DBWork = mMain.SQLOpen;
            string strRoom = txtRoomNo.Text.Trim();
            BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom enumStatus = BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom.CHECK_IN;
            mCol.LoadByRoom(ref strRoom, enumStatus);
            Is_PreparingGrid = true;
            Grid.DataRows.Clear();
            Is_PreparingGrid = false;
            GridControl grid = Grid;
            ShowToXceedGrid(ref mCol, ref grid);
            Grid = grid;
        }

        /// <summary>
        /// Checks the logged-in user's right number 11; the result is not used here.
        /// </summary>
        private void cmdWalkIn_Click(object sender, EventArgs e)
        {
            BNH_SECURYTY05.BSNguoiDung argmObj = mMain.mObjUserLogin;
            int argnRight_Type = 11;
            argmObj.CheckRight(ref argnRight_Type, true);
        }

        /// <summary>
        /// Delegate types used with BeginInvoke so callback-thread calls re-enter the matching
        /// handler on the UI thread.
        /// </summary>
        private delegate void HandleDrawImageCB(Bitmap bmpImage);
        private delegate void HandleScanProgressCB(int nProgress);
        private delegate void HandleStartScanCB();
        private delegate void HandleWarmupProgressCB(int nProgress);
        private delegate void WriteLogCB(string szMsg);
    }
}
