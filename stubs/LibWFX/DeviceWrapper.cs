// Stand-in for DeviceWrapper, the wrapper of the document/passport scanner SDK "LibWFX" (a native
// Windows library driving the scanner), which can't be had here. No device and no recognizer: one
// plain device named "A64" that, when scanned, hands back the image file and the recognized document
// text its settings give it:
//   LIBWFX_IMAGE     the image file the device "scans" (copied into its scan folder, LibWFX under the
//                    temp folder); without it there is no paper in the device;
//   LIBWFX_DOCUMENT  a text file holding the document text that recognition gives; it is returned only
//                    when the device command asks for a "recognize-type".
// Results come back through the caller's callbacks on the caller's thread, as UTF-16 strings.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

public class DeviceWrapper
{
    public enum ENUM_LIBWFX_ERRCODE
    {
        LIBWFX_ERRCODE_OK, LIBWFX_ERRCODE_FAIL, LIBWFX_ERRCODE_NO_OCR, LIBWFX_ERRCODE_NO_AVI_OCR, LIBWFX_ERRCODE_NO_DOC_OCR,
        LIBWFX_ERRCODE_NO_DEVICES, LIBWFX_ERRCODE_PAPER_NOT_READY, LIBWFX_ERRCODE_FILE_NO_EXIST
    }
    public enum ENUM_LIBWFX_EVENT_CODE
    {
        LIBWFX_EVENT_PAPER_DETECTED, LIBWFX_EVENT_NO_PAPER, LIBWFX_EVENT_PAPER_JAM, LIBWFX_EVENT_MULTIFEED, LIBWFX_EVENT_NO_CALIBRATION_DATA,
        LIBWFX_EVENT_WARMUP_COUNTDOWN, LIBWFX_EVENT_SCAN_PROGRESS, LIBWFX_EVENT_BUTTON_DETECTED, LIBWFX_EVENT_PAPER_FEEDING_ERROR,
        LIBWFX_EVENT_UVSECURITY_DETECTED
    }
    public enum ENUM_LIBWFX_NOTIFY_CODE { LIBWFX_NOTIFY_IMG_INFO, LIBWFX_NOTIFY_EXCEPTION }
    public enum ENUM_LIBWFX_EXCEPTION_CODE { LIBWFX_EXC_PDF_SAVE_FINSIHED, LIBWFX_EXC_TIFF_SAVE_FINSIHED }
    public enum ENUM_LIBWFX_COLOR_MODE { LIBWFX_COLOR_MODE_BW, LIBWFX_COLOR_MODE_GRAY, LIBWFX_COLOR_MODE_COLOR }
    public enum ENUM_LIBWFX_EJECT_DIRECTION { LIBWFX_EJECT_FORWARDING, LIBWFX_EJECT_BACKWARDING }

    [StructLayout(LayoutKind.Sequential)]
    public struct ST_IMAGE_INFO
    {
        public uint ulPixel;
        public uint ulLine;
        public uint ulPerLawByte;
        public ENUM_LIBWFX_COLOR_MODE enColorMode;
        public IntPtr pRawDate;
    }

    public delegate void LIBWFXEVENTCB(ENUM_LIBWFX_EVENT_CODE enEventCode, int nParam, IntPtr pUserDef);
    public delegate void LIBWFXCB(ENUM_LIBWFX_NOTIFY_CODE enNotifyCode, IntPtr pUserDef, IntPtr pParam1, IntPtr pParam2);

    const string DEVICE_NAME = "A64";
    static bool mInit;
    static JObject mCommand;
    static LIBWFXEVENTCB mEventCB;
    static IntPtr mEventUser;
    static uint mEcoTime = 30;
    static int mScanNo;
    static readonly List<IntPtr> mStrings = new List<IntPtr>();

    static string ScanFolder { get { return Path.Combine(Path.GetTempPath(), "LibWFX"); } }
    static string ImageFile { get { return Environment.GetEnvironmentVariable("LIBWFX_IMAGE"); } }
    static bool HasPaper { get { return !string.IsNullOrEmpty(ImageFile) && File.Exists(ImageFile); } }

    /// <summary>A UTF-16 string the caller reads by pointer; kept until DeInit.</summary>
    static IntPtr Str(string s) { IntPtr p = Marshal.StringToHGlobalUni(s); mStrings.Add(p); return p; }

    public static ENUM_LIBWFX_ERRCODE LibWFX_Init() { mInit = true; return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK; }

    public static ENUM_LIBWFX_ERRCODE LibWFX_DeInit()
    {
        LibWFX_CloseDevice();
        foreach (IntPtr p in mStrings) Marshal.FreeHGlobal(p);
        mStrings.Clear();
        mInit = false;
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    public static ENUM_LIBWFX_ERRCODE LibWFX_CloseDevice() { mCommand = null; mEventCB = null; return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK; }

    /// <summary>The names of the devices, as a JSON list.</summary>
    public static ENUM_LIBWFX_ERRCODE LibWFX_GetDeviesList(ref IntPtr pDeviceList)
    {
        if (!mInit) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL;
        pDeviceList = Str(JsonConvert.SerializeObject(new[] { DEVICE_NAME }));
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    /// <summary>Opens the device the JSON command names ("device-name") with the command's settings.</summary>
    public static ENUM_LIBWFX_ERRCODE LibWFX_SetProperty(string szCommand, LIBWFXEVENTCB cb, IntPtr pUserDef)
    {
        if (!mInit) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL;
        JObject cmd;
        try { cmd = JObject.Parse(szCommand); } catch (JsonException) { return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL; }
        if ((string)cmd["device-name"] != DEVICE_NAME) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_NO_DEVICES;
        mCommand = cmd;
        mEventCB = cb;
        mEventUser = pUserDef;
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    /// <summary>
    /// Scans the paper in the device: the image file (copied into the scan folder) and, when the command
    /// asks for recognition, the document text come back through cb with IMG_INFO.
    /// </summary>
    public static ENUM_LIBWFX_ERRCODE LibWFX_StartScan(LIBWFXCB cb, IntPtr pUserDef)
    {
        if (mCommand == null) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL;
        if (!HasPaper)
        {
            if (mEventCB != null) mEventCB(ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_NO_PAPER, 0, mEventUser);
            return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_PAPER_NOT_READY;
        }
        Directory.CreateDirectory(ScanFolder);
        mScanNo++;
        string sFile = Path.Combine(ScanFolder, "image_" + DateTime.Now.ToString("yyyyMMddHHmmss") + "_" + mScanNo + Path.GetExtension(ImageFile));
        File.Copy(ImageFile, sFile, true);
        IntPtr pText = IntPtr.Zero;
        string sDocument = Environment.GetEnvironmentVariable("LIBWFX_DOCUMENT");
        if (mCommand["recognize-type"] != null && !string.IsNullOrEmpty(sDocument) && File.Exists(sDocument))
            pText = Str(File.ReadAllText(sDocument));
        if (mEventCB != null) mEventCB(ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_SCAN_PROGRESS, 100, mEventUser);
        cb(ENUM_LIBWFX_NOTIFY_CODE.LIBWFX_NOTIFY_IMG_INFO, pUserDef, Str(sFile), pText);
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    /// <summary>The files in the scan folder, as a JSON list.</summary>
    public static ENUM_LIBWFX_ERRCODE LibWFX_GetFileList(ref IntPtr pFileList)
    {
        string[] files = Directory.Exists(ScanFolder) ? Directory.GetFiles(ScanFolder) : new string[0];
        pFileList = Str(JsonConvert.SerializeObject(files));
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    /// <summary>Removes the scan folder's files that match the name (wildcards allowed).</summary>
    public static ENUM_LIBWFX_ERRCODE LibWFX_RemoveFile(string szFileName)
    {
        string[] files = Directory.Exists(ScanFolder) ? Directory.GetFiles(ScanFolder, Path.GetFileName(szFileName)) : new string[0];
        if (files.Length == 0) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FILE_NO_EXIST;
        try { foreach (string f in files) File.Delete(f); } catch (IOException) { return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL; }
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    /// <summary>The power-saving (ECO) time in minutes: nMode 0 reads it, 1 sets it.</summary>
    public static ENUM_LIBWFX_ERRCODE LibWFX_ECOControl(ref uint nTime, int nMode)
    {
        if (mCommand == null) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL;
        if (nMode == 0) nTime = mEcoTime; else mEcoTime = nTime;
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    public static ENUM_LIBWFX_ERRCODE LibWFX_PaperReady()
    {
        if (mCommand == null) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL;
        return HasPaper ? ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK : ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_PAPER_NOT_READY;
    }

    public static ENUM_LIBWFX_ERRCODE LibWFX_GetPaperStatus(ref ENUM_LIBWFX_EVENT_CODE enStatus)
    {
        if (mCommand == null) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL;
        enStatus = HasPaper ? ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_PAPER_DETECTED : ENUM_LIBWFX_EVENT_CODE.LIBWFX_EVENT_NO_PAPER;
        return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK;
    }

    public static ENUM_LIBWFX_ERRCODE LibWFX_Calibrate() { return mCommand == null ? ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL : ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK; }

    public static ENUM_LIBWFX_ERRCODE LibWFX_CameraCalibrate() { return LibWFX_Calibrate(); }

    public static ENUM_LIBWFX_ERRCODE LibWFX_EjectPaperControl(ENUM_LIBWFX_EJECT_DIRECTION enDirection)
    {
        if (mCommand == null) return ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_FAIL;
        return HasPaper ? ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_OK : ENUM_LIBWFX_ERRCODE.LIBWFX_ERRCODE_PAPER_NOT_READY;
    }
}
