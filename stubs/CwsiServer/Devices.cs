// Part of the CWSI server stand-in (see CwsiServerStandIn.cs): the calibrators that its one device
// client plays, read from Devices.xml. Each calibrator holds the instruments and results listed
// there; what a consumer sends it (instruments, users, references, database info, communication)
// is kept in memory for as long as the stand-in runs.
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Vellelia.CWSI.Domain.ClientApi.Entities;

namespace CwsiServer
{
    [XmlRoot("Devices")]
    public sealed class Devices
    {
        [XmlElement("Calibrator")]
        public List<DeviceCalibrator> Calibrators { get; } = new List<DeviceCalibrator>();

        public CalibratorInfoCollection InfoList()
        {
            var list = new CalibratorInfoCollection();
            foreach (var calibrator in Calibrators)
            {
                calibrator.Info.Reserved = calibrator.ReservedBy != null;
                list.Items.Add(calibrator.Info);
            }
            return list;
        }
    }

    public sealed class DeviceCalibrator
    {
        public CalibratorInfoCollectionItem Info { get; set; }

        /// <summary>The instruments on the calibrator; InstrumentId is a Guid.</summary>
        public List<Instrument> Instruments { get; } = new List<Instrument>();

        /// <summary>Results of those instruments; each names its instrument by InstrumentId alone.</summary>
        public List<Result> Results { get; } = new List<Result>();

        /// <summary>The client that holds the calibrator; one marked Reserved in Devices.xml is held by a client not connected here.</summary>
        [XmlIgnore] public Guid? ReservedBy;
        [XmlIgnore] public Communication Communication;
        [XmlIgnore] public DatabaseInfo DatabaseInfo;
        [XmlIgnore] public UserCollection Users;
        [XmlIgnore] public ReferenceCollection References;
    }
}
