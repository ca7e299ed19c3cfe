// Host example: does what the simulation host's programs do with the report generator (004). It opens
// documents through the host's libraries (the stand-in), hands them over and starts the wizard, or has a
// report generated without it.
//   ReportHost <client> [document ...]
//   ReportHost tpdfrequency <file.tpd>
//   ReportHost generate <type> <output> <pdf|xls> <file> ...
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator;
using static CYDAFEN.ReportGenerator.reportEnums;

static class ReportHost
{
    [STAThread]
    static int Main(string[] args)
    {
        var host = new frmHost();
        if (args[0] == "tpdfrequency")
        {
            string path = HostPath(args[1]);
            var doc = new TPD.TPDDoc();
            doc.OpenReadOnly(path);
            host.LaunchTPDFrequency(doc, path, Components(doc.EnergyCentre));
            return 0;
        }
        if (args[0] == "generate")
        {
            var type = (ReportType)Enum.Parse(typeof(ReportType), args[1]);
            List<string> files = args.Skip(4).Select(HostPath).ToList();
            host.ExportComplete += Application.ExitThread;
            // ForceGenerate reads the options the wizard's options page leaves behind; for annual loads
            // those are the zones taken into the report: here every zone of the files.
            if (type == ReportType.AnnualLoads || type == ReportType.AnnualLoadsComparison)
            {
                var options = new pnlTSDAnnualLoads(type);
                options.Populate(files.ToList());
                foreach (var zone in options.model.SelectMany(m => m.zones.Values))
                    zone.export = true;
                reportGlobals.optionsPanel = options;
            }
            host.SetFilesList(files);
            host.ForceGenerate(type, HostPath(args[2]), args[3] == "xls" ? OutputType.XLS : OutputType.PDF);
            Application.Run();
            return host.DialogResult == DialogResult.OK ? 0 : 1;
        }
        foreach (string file in args.Skip(1).Select(HostPath))
            Open(host, file);
        return host.Launch((LaunchClient)Enum.Parse(typeof(LaunchClient), args[0])) ? 0 : 1;
    }

    // The host hands over full Windows paths, which the report generator takes apart at backslashes;
    // Mono maps them back to files (MONO_IOMAP=all).
    static string HostPath(string file) => Path.GetFullPath(file).Replace('/', '\\');

    static void Open(frmHost host, string path)
    {
        switch (Path.GetExtension(path).ToLowerInvariant())
        {
            case ".tsd": var tsd = new TSD.TSDDocument(); tsd.openReadOnly(path); host.SetTSDPointer(tsd, path); break;
            case ".tbd": var tbd = new TBD.TBDDocument(); tbd.openReadOnly(path); host.SetTBDPointer(tbd, path); break;
            case ".tpd": var tpd = new TPD.TPDDoc(); tpd.OpenReadOnly(path); host.SetTPDPointer(tpd, path); break;
            case ".t3d": var t3d = new TAS3D.T3DDocument(); t3d.Open(path); host.SetT3DPointer(t3d, path); break;
        }
    }

    // The systems program hands over the components selected in it: here every plant and system component.
    static object[] Components(TPD.EnergyCentre centre)
    {
        var list = new List<object>();
        for (int r = 1; r <= centre.GetPlantRoomCount(); r++)
        {
            TPD.PlantRoom room = centre.GetPlantRoom(r);
            for (int c = 1; c <= room.GetComponentCount(); c++)
                list.Add(room.GetComponent(c));
            for (int s = 1; s <= room.GetSystemCount(); s++)
            {
                TPD.System system = room.GetSystem(s);
                for (int c = 1; c <= system.GetComponentCount(); c++)
                    list.Add(system.GetComponent(c));
            }
        }
        return list.ToArray();
    }
}
