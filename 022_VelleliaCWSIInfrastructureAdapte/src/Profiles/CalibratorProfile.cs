/*
 * Defines AutoMapper maps that convert calibrator data between the DordaLixInterface types and the
 * ClientApi domain entities, in both directions. ConfigureToCWSI builds the maps into the domain
 * entities and ConfigureFromCWSI builds the matching reverse maps. In both directions the maps
 * nest: a calibrator's Modules go through the Module map, and each module's Specs or
 * Specifications go through the specification map. Going to the domain, enum values become plain
 * ints; coming back, nullable ints are cast to the enums, and each member is written only when its
 * source has a value.
 */
using AutoMapper;

using DordaLixInterface;

using Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    using DomainApiCalibratorInfoCollectionItem = Domain.ClientApi.Entities.CalibratorInfoCollectionItem;
    using DomainApiCalibratorInfo = Domain.ClientApi.Entities.CalibratorInfo;

    /// <summary>
    /// Gives each direction its own override: CalibratorListItem, Specs, Module and Calibrator in
    /// one, their ClientApi counterparts in the other. A member added on one side needs matching
    /// lines in both methods.
    /// </summary>
    internal class CalibratorProfile : AbstractProfile
    {
        /// <summary>
        /// Builds the maps into the ClientApi entities. Members with different names on each side,
        /// such as CommunicationID to CalibratorId, are paired explicitly because matching by name
        /// would miss them.
        /// </summary>
        protected override void ConfigureToCWSI()
        {
            // Reserved, CalibratorFamily and Interfaces are ignored, so they keep the defaults of
            // the new item. Ignoring them explicitly also stops AutoMapper's configuration
            // validation from reporting them as unmapped.
            CreateMap<CalibratorListItem, DomainApiCalibratorInfoCollectionItem>()
                .ForMember(d => d.CalibratorId, o => o.MapFrom(s => s.CommunicationID))
                .ForMember(d => d.Manufacturer, o => o.MapFrom(s => s.CalManufacturer))
                .ForMember(d => d.Model, o => o.MapFrom(s => s.CalModel))
                .ForMember(d => d.SerialNumber, o => o.MapFrom(s => s.CalSerialNumber))
                .ForMember(d => d.Reserved, o => o.Ignore())
                .ForMember(d => d.CalibratorFamily, o => o.Ignore())
                .ForMember(d => d.Interfaces, o => o.Ignore());

            // Each enum member is cast to int, so the domain side stores only the numeric code.
            // For example, an IOMethod enum whose underlying value is 3 arrives as Method = 3.
            // Members that are not enums, such as WireCount and the temperature limits, are copied
            // as they are under their new names.
            CreateMap<Specs, Specification>()
                .ForMember(d => d.Low, o => o.MapFrom(s => s.Low))
                .ForMember(d => d.High, o => o.MapFrom(s => s.High))
                .ForMember(d => d.Unit, o => o.MapFrom(s => s.Unit))
                .ForMember(d => d.BaseError, o => o.MapFrom(s => s.BasicError))
                .ForMember(d => d.RelativeError, o => o.MapFrom(s => s.RelativeError))
                .ForMember(d => d.Method, o => o.MapFrom(s => (int)s.IOMethod))
                .ForMember(d => d.PressureType, o => o.MapFrom(s => (int)s.PressureType))
                .ForMember(d => d.WireCount, o => o.MapFrom(s => s.WireCount))
                .ForMember(d => d.Sensor, o => o.MapFrom(s => s.SensorType))
                .ForMember(d => d.TemperatureScale, o => o.MapFrom(s => (int)s.TemperatureScale))
                .ForMember(d => d.SensorFamily, o => o.MapFrom(s => (int)s.SensorFamily))
                .ForMember(d => d.RjMode, o => o.MapFrom(s => (int)s.RJMode))
                .ForMember(d => d.MinOperationTemp, o => o.MapFrom(s => s.MinOperatingTemperature))
                .ForMember(d => d.MaxOperationTemp, o => o.MapFrom(s => s.MaxOperatingTemperature))
                .ForMember(d => d.MinSpecificationTemp, o => o.MapFrom(s => s.MinSpecsTemperature))
                .ForMember(d => d.MaxSpecificationTemp, o => o.MapFrom(s => s.MaxSpecsTemperature))
                .ForMember(d => d.TempUnit, o => o.MapFrom(s => s.TemperatureRangeUnit))
                .ForMember(d => d.TempCoefficient, o => o.MapFrom(s => s.TemperatureCoefficient))
                .ForMember(d => d.SpecsCalcAlgorithm, o => o.MapFrom(s => (int)s.SpecsCalcAlgorithm));

            // ExtType holds the integer code of ExtTypes, derived from the
            // boolean External flag. Specs is mapped element by element through the Specs to
            // Specification map above, so that map must exist for this one to work.
            CreateMap<DordaLixInterface.Module, Domain.ClientApi.Entities.Module>()
                .ForMember(d => d.Manufacturer, o => o.MapFrom(s => s.Manufacturer))
                .ForMember(d => d.Model, o => o.MapFrom(s => s.Model))
                .ForMember(d => d.Serial, o => o.MapFrom(s => s.SerialNumber))
                .ForMember(d => d.CalibrationDate, o => o.MapFrom(s => s.CalibrationDate))
                .ForMember(d => d.CalibrationInterval, o => o.MapFrom(s => s.CalibrationInterval))
                .ForMember(d => d.DueDate, o => o.MapFrom(s => s.DueDate))
                .ForMember(d => d.CalibrationLabName, o => o.MapFrom(s => s.CalibrationLaboratoryName))
                .ForMember(d => d.ExtType, o => o.MapFrom(s => s.External ? (int)ExtTypes.External : (int)ExtTypes.Internal))
                .ForMember(d => d.Specifications, o => o.MapFrom(s => s.Specs))
                .ForMember(d => d.Note, o => o.MapFrom(s => s.ReferenceNotes))
                .ForMember(d => d.ModuleType, o => o.MapFrom(s => (int)s.ModuleType));

            // CalibratorId and DriverVersion are ignored because Calibrator has no source for
            // them, so they stay at their defaults. Modules maps each element through the Module
            // map.
            CreateMap<Calibrator, DomainApiCalibratorInfo>()
                .ForMember(d => d.CalibratorId, o => o.Ignore())
                .ForMember(d => d.Model, o => o.MapFrom(s => s.Model))
                .ForMember(d => d.SerialNumber, o => o.MapFrom(s => s.SerialNumber))
                .ForMember(d => d.DriverVersion, o => o.Ignore())
                .ForMember(d => d.SoftwareVersion, o => o.MapFrom(s => s.SoftwareVersion))
                .ForMember(d => d.Modules, o => o.MapFrom(s => s.Modules))
                .ForMember(d => d.Manufacturer, o => o.MapFrom(s => s.Manufacturer))
                .ForMember(d => d.Reserved, o => o.Ignore())
                .ForMember(d => d.MobileSecuritySupported, o => o.MapFrom(s => s.MobileSecuritySupported))
                .ForMember(d => d.MobileSecurityEnabled, o => o.MapFrom(s => s.MobileSecurityEnabled))
                .ForMember(d => d.CalibrationDate, o => o.MapFrom(s => s.CalibrationDate))
                .ForMember(d => d.CalibrationInterval, o => o.MapFrom(s => s.CalibrationInterval))
                .ForMember(d => d.DueDate, o => o.MapFrom(s => s.DueDate));
        }

        /// <summary>
        /// Builds the reverse maps from the ClientApi entities back to the DordaLixInterface types.
        /// Wherever a domain member is a nullable int, the map pairs a Condition with a cast so
        /// that a missing value is skipped rather than cast.
        /// </summary>
        protected override void ConfigureFromCWSI()
        {
            // CalibratorListItem is created through its constructor, using the domain item's id,
            // manufacturer, model and serial number. The second and sixth arguments are passed as
            // empty strings. Reserved, CalibratorFamily and Interfaces are not passed to the
            // constructor.
            CreateMap<DomainApiCalibratorInfoCollectionItem, CalibratorListItem>()
                .ConstructUsing(s => new CalibratorListItem(
                    s.CalibratorId,
                    string.Empty,
                    s.Manufacturer,
                    s.Model,
                    s.SerialNumber,
                    string.Empty));

            // The two ForMember calls on one member act together: the Condition decides whether
            // the cast MapFrom result is assigned at all. For example, Method = 2 sets IOMethod to
            // (IOMethods)2, while a null Method leaves IOMethod at whatever value the new Specs
            // already holds. RJMode is cast to the enum nested in IOBlockTemperatureTC.
            CreateMap<Specification, Specs>()
                .ForMember(d => d.Low, o => o.MapFrom(s => s.Low))
                .ForMember(d => d.High, o => o.MapFrom(s => s.High))
                .ForMember(d => d.Unit, o => o.MapFrom(s => s.Unit))
                .ForMember(d => d.BasicError, o => o.MapFrom(s => s.BaseError))
                .ForMember(d => d.RelativeError, o => o.MapFrom(s => s.RelativeError))
                .ForMember(d => d.IOMethod, o => o.Condition(s => s.Method.HasValue)).ForMember(d => d.IOMethod, o => o.MapFrom(s => (IOMethods)s.Method))
                .ForMember(d => d.PressureType, o => o.Condition(s => s.PressureType.HasValue)).ForMember(d => d.PressureType, o => o.MapFrom(s => (PressureTypes)s.PressureType))
                .ForMember(d => d.WireCount, o => o.MapFrom(s => s.WireCount))
                .ForMember(d => d.SensorType, o => o.MapFrom(s => s.Sensor))
                .ForMember(d => d.TemperatureScale, o => o.Condition(s => s.TemperatureScale.HasValue)).ForMember(d => d.TemperatureScale, o => o.MapFrom(s => (TemperatureScales)s.TemperatureScale))
                .ForMember(d => d.SensorFamily, o => o.Condition(s => s.SensorFamily.HasValue)).ForMember(d => d.SensorFamily, o => o.MapFrom(s => (SensorFamilies)s.SensorFamily))
                .ForMember(d => d.RJMode, o => o.Condition(s => s.RjMode.HasValue)).ForMember(d => d.RJMode, o => o.MapFrom(s => (DordaLixInterface.IOBlockTemperatureTC.RJModes)s.RjMode))
                .ForMember(d => d.MinOperatingTemperature, o => o.MapFrom(s => s.MinOperationTemp))
                .ForMember(d => d.MaxOperatingTemperature, o => o.MapFrom(s => s.MaxOperationTemp))
                .ForMember(d => d.MinSpecsTemperature, o => o.MapFrom(s => s.MinSpecificationTemp))
                .ForMember(d => d.MaxSpecsTemperature, o => o.MapFrom(s => s.MaxSpecificationTemp))
                .ForMember(d => d.TemperatureRangeUnit, o => o.MapFrom(s => s.TempUnit))
                .ForMember(d => d.TemperatureCoefficient, o => o.MapFrom(s => s.TempCoefficient))
                .ForMember(d => d.SpecsCalcAlgorithm, o => o.Condition(s => s.SpecsCalcAlgorithm.HasValue)).ForMember(d => d.SpecsCalcAlgorithm, o => o.MapFrom(s => (SpecsCalcAlgorithms)s.SpecsCalcAlgorithm));

            // External is true only when ExtType equals the ExtTypes.External code, so any other
            // integer gives false. ModuleType follows the same HasValue pattern as the enum
            // members of the specification map, and Specifications goes back through that map
            // element by element.
            CreateMap<Domain.ClientApi.Entities.Module, DordaLixInterface.Module>()
                .ForMember(d => d.Manufacturer, o => o.MapFrom(s => s.Manufacturer))
                .ForMember(d => d.Model, o => o.MapFrom(s => s.Model))
                .ForMember(d => d.SerialNumber, o => o.MapFrom(s => s.Serial))
                .ForMember(d => d.CalibrationDate, o => o.MapFrom(s => s.CalibrationDate))
                .ForMember(d => d.CalibrationInterval, o => o.MapFrom(s => s.CalibrationInterval))
                .ForMember(d => d.DueDate, o => o.MapFrom(s => s.DueDate))
                .ForMember(d => d.CalibrationLaboratoryName, o => o.MapFrom(s => s.CalibrationLabName))
                .ForMember(d => d.External, o => o.MapFrom(s => (ExtTypes)s.ExtType == ExtTypes.External))
                .ForMember(d => d.Specs, o => o.MapFrom(s => s.Specifications))
                .ForMember(d => d.ReferenceNotes, o => o.MapFrom(s => s.Note))
                .ForMember(d => d.ModuleType, o => o.Condition(s => s.ModuleType.HasValue)).ForMember(d => d.ModuleType, o => o.MapFrom(s => (ModuleTypes)s.ModuleType));

            // The MobileSecurity flags are assigned only when the domain value is present. A null
            // therefore leaves the Calibrator's own default in place rather than writing false.
            // ReferenceType has no domain source and is ignored.
            CreateMap<DomainApiCalibratorInfo, Calibrator>()
                .ForMember(d => d.Model, o => o.MapFrom(s => s.Model))
                .ForMember(d => d.SerialNumber, o => o.MapFrom(s => s.SerialNumber))
                .ForMember(d => d.SoftwareVersion, o => o.MapFrom(s => s.SoftwareVersion))
                .ForMember(d => d.Modules, o => o.MapFrom(s => s.Modules))
                .ForMember(d => d.Manufacturer, o => o.MapFrom(s => s.Manufacturer))
                .ForMember(d => d.MobileSecuritySupported, o => o.Condition(s => s.MobileSecuritySupported.HasValue)).ForMember(d => d.MobileSecuritySupported, o => o.MapFrom(s => s.MobileSecuritySupported))
                .ForMember(d => d.MobileSecurityEnabled, o => o.Condition(s => s.MobileSecurityEnabled.HasValue)).ForMember(d => d.MobileSecurityEnabled, o => o.MapFrom(s => s.MobileSecurityEnabled))
                .ForMember(d => d.CalibrationDate, o => o.MapFrom(s => s.CalibrationDate))
                .ForMember(d => d.CalibrationInterval, o => o.MapFrom(s => s.CalibrationInterval))
                .ForMember(d => d.DueDate, o => o.MapFrom(s => s.DueDate))
                .ForMember(d => d.ReferenceType, o => o.Ignore());
        }
    }
}
