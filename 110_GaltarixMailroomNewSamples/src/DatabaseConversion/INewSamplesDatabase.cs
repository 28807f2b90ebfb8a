/*
 * Declares the contract for exporting documents as training samples, reading back the stored
 * sample records, and following schema upgrades. The implementation raises the DBUpdate event
 * before each upgrade step while a database is opened.
 */
using System.Collections.Generic;
using System.Data.OleDb;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.ClientLogic.NewSamples;

namespace Galtarix.Mailroom.NewSamples.DatabaseConversion
{
    /// <summary>
    /// The argument is the schema version that the next upgrade step moves the database to.
    /// </summary>
    public delegate void DBUpdateEventHandler(int updateVersion);

    public interface INewSamplesDatabase
    {
        string DBFilename { get; }
        string DBFilePath { get; }
        OleDbConnection Connection { get; }
// ReSharper disable once UnusedMemberInSuper.Global
        void ExportNewSample(CscXDocument xDoc, string sGroupValue, string sNSPath, string sBatchClassname, string sBatchName, OnlineLearningInfoDto olDto);
// ReSharper disable once UnusedMemberInSuper.Global
        void ExportSpecificSample(CscXDocument xDoc, string sGroupValue, string sNSPath, string defClassName, string sBatchClassname, string sBatchName, OnlineLearningInfoDto olDto);
        event DBUpdateEventHandler DBUpdate;
        List<TrainDoc> GetTrainDocs();
    }
}
