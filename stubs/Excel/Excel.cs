// Stand-in for Microsoft Excel's automation library (Microsoft.Office.Interop.Excel). Excel is a
// host program that can't be had here, so this holds only what 019's DEE view calls: a workbook is
// "opened" from an existing template file, and Excel macros can't run.
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Excel
{
    public interface Application
    {
        Workbooks Workbooks { get; }
        bool Visible { get; set; }
        object Run(object Macro, object Arg1);
        void Quit();
    }

    [ProgId("Excel.Application")]
    public class ApplicationClass : Application
    {
        private readonly Workbooks m_Workbooks = new Workbooks();

        public Workbooks Workbooks { get { return m_Workbooks; } }

        /// <summary>Nothing shows: there is no Excel window.</summary>
        public bool Visible { get; set; }

        public object Run(object Macro, object Arg1)
        {
            throw new NotSupportedException("Excel is not available on this machine, so the macro " + Macro + " could not be run.");
        }

        /// <summary>There is no Excel process to end.</summary>
        public void Quit() { }
    }

    public class Workbooks
    {
        /// <summary>A new workbook from the template file, as Excel makes it.</summary>
        public Workbook Add(object Template)
        {
            string sPath = Convert.ToString(Template);
            if (!File.Exists(sPath))
                throw new COMException("'" + sPath + "' could not be found. Check the spelling of the file name, and verify that the file location is correct.");
            return new Workbook();
        }
    }

    public class Workbook
    {
        private readonly Sheets m_Worksheets = new Sheets();

        public Sheets Worksheets { get { return m_Worksheets; } }
    }

    public class Sheets
    {
        /// <summary>Worksheets are numbered from 1.</summary>
        public object Item(object Index)
        {
            if (Convert.ToInt32(Index) < 1) throw new COMException("Invalid index.");
            return new Worksheet();
        }
    }

    public class Worksheet
    {
    }
}
