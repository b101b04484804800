// Stand-in for the report engine, which can't be had here. No renderer: a ReportDocument takes the
// report file and the data set the program hands it, so that the print preview path runs and shows
// the data.
using System.Data;
using System.IO;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument
    {
        public string FileName { get; private set; }
        public DataSet DataSource { get; private set; }

        /// <summary>Takes the report layout file; a file that is not there fails as the engine does.</summary>
        public void Load(string filename)
        {
            if (!File.Exists(filename)) throw new FileNotFoundException("Load report failed.", filename);
            FileName = filename;
        }

        public void SetDataSource(DataSet dataSet) { DataSource = dataSet; }
    }
}

namespace CrystalDecisions.Shared { }
namespace CrystalDecisions.Windows.Forms { }
namespace CrystalDecisions.ReportSource { }
