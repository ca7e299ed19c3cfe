/*
 * Describes a plant component: name, GUID, schedule and type, plus the result types it offers and
 * a lookup of result series by period and combiner.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using System;
using System.Collections.Generic;

namespace CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components
{
    public interface IComponent
    {
        String Name { get; set; }

        String GUID { get; set; }

        PlantSchedule Schedule { get; set; }

        SystemsComponentType Type { get; }

        List<SystemsResultType> AvailableResults { get; }

        double[] GetResultsData(SystemsResultType result, TPD.tpdResultsPeriod period, TPD.tpdCombinerType combiner);

        String GetFullName();
    }
}
