using System.Data.SqlClient;

namespace LibWFXDemo_VB
{
    /// <summary>
    /// The program's shared state: the open connection, the user logged in, the country list, and the
    /// settings the screen reads (server and database shown on it, the log switch, and the offsets that
    /// cut a field's value out of the recognized document text: "Field":"Value", gives 2 and 3).
    /// The start fills the connection, user and server/database before it shows FormDemo.
    /// </summary>
    public static class mMain
    {
        public static SqlConnection SQLOpen;
        public static INIApp mObjINIApp = new INIApp();
        public static string sTitle = "TelviBex - Plustek Scan passport";
        public static BLData60.BLColMaTenParent mColAllQuocGia;
        public static BNH_SECURYTY05.BSNguoiDung mObjUserLogin;
        public static string sLogs = "";
        public static int nIndex1 = 2;
        public static int nIndex2 = 3;
    }

    /// <summary>The program's settings of its database: server and database name.</summary>
    public class INIApp
    {
        public string ServerName = "";
        public string DatabaseName = "";
    }
}
