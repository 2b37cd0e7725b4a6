/*
 * Registers the AutoMapper maps that convert calibrator, reference and module data in both
 * directions between the DordaLixInterface types and the CWSI client API entities. ConfigureToCWSI
 * defines the inbound maps and ConfigureFromCWSI the outbound ones. Each direction pairs the
 * top-level calibrator or reference maps with module maps, so AutoMapper can convert the Modules
 * collections using element maps from this same profile. Enum-typed members cross as plain
 * integers: inbound they are cast to int, and outbound an int is cast back to the enum only when
 * it has a value. Destination members with no source counterpart are marked Ignore.
 */
using AutoMapper;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using System.Linq.Expressions;
using CalibratorCommonInterface = DordaLixInterface;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    /// <summary>
    /// Every map this profile contributes is defined in the two protected overrides below.
    /// </summary>
    internal class ReferenceProfile : AbstractProfile
    {
        /// <summary>
        /// Inbound maps. ReferenceId is ignored in every one of them, so a newly created
        /// destination leaves that member at its default value unless the caller assigns it after
        /// mapping.
        /// </summary>
        protected override void ConfigureToCWSI()
        {
            this.CreateMap<CalibratorCommonInterface.ReferenceID, ReferenceInfoCollectionItem>()
                .ForMember(d => d.ReferenceId, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.ReferenceType, o =>
                {
                    // ReferenceType is ignored for a ReferenceID source but is mapped from a
                    // Calibrator source further down. A ReferenceInfoCollectionItem built from a
                    // ReferenceID therefore has no type set.
                    o.Ignore();
                })
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                })
                .ForMember(d => d.Modules, o =>
                {
                    // The collection is converted element by element, so it needs a map in this
                    // profile for the source element type into ModuleInfoCollectionItem.
                    o.MapFrom(s => s.Modules);
                });

            // ModuleInfoCollectionItem has two source maps. This one ignores ModuleType; the
            // Module map below fills it in.
            this.CreateMap<CalibratorCommonInterface.ReferenceModuleID, ModuleInfoCollectionItem>()
                .ForMember(d => d.ModuleType, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                });
            this.CreateMap<CalibratorCommonInterface.Module, ModuleInfoCollectionItem>()
                .ForMember(d => d.ModuleType, o =>
                {
                    // Casting the enum to int stores its underlying number. For example, an enum
                    // member defined as 3 is stored as 3.
                    o.MapFrom(s => (int)s.ModuleType);
                })
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                });

            // Full calibrator-to-Reference map. It is the only inbound map that also copies
            // CalibrationDate, CalibrationInterval and DueDate.
            this.CreateMap<CalibratorCommonInterface.Calibrator, Reference>()
                .ForMember(d => d.ReferenceId, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.ReferenceType, o =>
                {
                    o.MapFrom(s => (int)s.ReferenceType);
                })
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                })
                .ForMember(d => d.Modules, o =>
                {
                    o.MapFrom(s => s.Modules);
                })
                .ForMember(d => d.CalibrationDate, o =>
                {
                    o.MapFrom(s => s.CalibrationDate);
                })
                .ForMember(d => d.CalibrationInterval, o =>
                {
                    o.MapFrom(s => s.CalibrationInterval);
                })
                .ForMember(d => d.DueDate, o =>
                {
                    o.MapFrom(s => s.DueDate);
                });

            // Same members as the Reference map above, minus the calibration date, interval and
            // due date.
            this.CreateMap<CalibratorCommonInterface.Calibrator, ReferenceInfoCollectionItem>()
                .ForMember(d => d.ReferenceId, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.ReferenceType, o =>
                {
                    o.MapFrom(s => (int)s.ReferenceType);
                })
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                })
                .ForMember(d => d.Modules, o =>
                {
                    o.MapFrom(s => s.Modules);
                });
        }

        /// <summary>
        /// Outbound maps. Identifiers such as ReferenceId are not sent back, and integer types are
        /// converted back to the interface enums.
        /// </summary>
        protected override void ConfigureFromCWSI()
        {
            this.CreateMap<ReferenceInfoCollectionItem, CalibratorCommonInterface.ReferenceID>()
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                })
                .ForMember(d => d.Modules, o =>
                {
                    o.MapFrom(s => s.Modules);
                });

            // Counterpart of the inbound ReferenceModuleID map. It sets only model, manufacturer
            // and serial number.
            this.CreateMap<ModuleInfoCollectionItem, CalibratorCommonInterface.ReferenceModuleID>()
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                });
            // ModuleInfoCollectionItem supplies just the identity fields and the type. The
            // calibration, laboratory, external, specs, notes and due-date members are ignored, so
            // a new Module keeps their default values.
            this.CreateMap<ModuleInfoCollectionItem, CalibratorCommonInterface.Module>()
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                })
                .ForMember(d => d.CalibrationDate, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.CalibrationInterval, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.CalibrationLaboratoryName, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.External, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.Specs, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.ReferenceNotes, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.ModuleType, o =>
                {
                    // This Condition and the MapFrom on the next line configure the same
                    // destination member. When ModuleType is null, the destination keeps its
                    // current value, which is the default on a new object. Otherwise the int is
                    // cast to ModuleTypes: 2 becomes the enum value 2. The cast does not check
                    // that the number is a defined member.
                    o.Condition(s => s.ModuleType.HasValue);
                })
                .ForMember(d => d.ModuleType, o => o.MapFrom(s => (CalibratorCommonInterface.ModuleTypes) s.ModuleType))
                .ForMember(d => d.DueDate, o =>
                {
                    o.Ignore();
                });

            // Reference-to-Calibrator map. The software version and both mobile security flags
            // have no source member and are ignored.
            this.CreateMap<Reference, CalibratorCommonInterface.Calibrator>()
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                })
                .ForMember(d => d.Modules, o =>
                {
                    o.MapFrom(s => s.Modules);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SoftwareVersion, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.MobileSecuritySupported, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.MobileSecurityEnabled, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.ReferenceType, o =>
                {
                    // As for ModuleType above, ReferenceType is written only when the nullable
                    // source has a value. Otherwise the destination keeps its existing enum value.
                    o.Condition(s => s.ReferenceType.HasValue);
                })
                .ForMember(d => d.ReferenceType, o => o.MapFrom(s => (CalibratorCommonInterface.ReferenceTypes)s.ReferenceType.Value))
                .ForMember(d => d.CalibrationDate, o => o.MapFrom(s => s.CalibrationDate))
                .ForMember(d => d.CalibrationInterval, o => o.MapFrom(s => s.CalibrationInterval))
                .ForMember(d => d.DueDate, o => o.MapFrom(s => s.DueDate));

            // Like the Reference map, except that CalibrationDate, CalibrationInterval and DueDate
            // are ignored. A Calibrator built from a list item therefore carries only identity,
            // type and modules.
            this.CreateMap<ReferenceInfoCollectionItem, CalibratorCommonInterface.Calibrator>()
                .ForMember(d => d.Model, o =>
                {
                    o.MapFrom(s => s.Model);
                })
                .ForMember(d => d.SerialNumber, o =>
                {
                    o.MapFrom(s => s.SerialNumber);
                })
                .ForMember(d => d.Modules, o =>
                {
                    o.MapFrom(s => s.Modules);
                })
                .ForMember(d => d.Manufacturer, o =>
                {
                    o.MapFrom(s => s.Manufacturer);
                })
                .ForMember(d => d.SoftwareVersion, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.MobileSecuritySupported, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.MobileSecurityEnabled, o =>
                {
                    o.Ignore();
                })
                .ForMember(d => d.ReferenceType, o =>
                {
                    // Same null guard as the Reference map: a missing ReferenceType leaves the
                    // destination's enum value untouched.
                    o.Condition(s => s.ReferenceType.HasValue);
                })
                .ForMember(d => d.ReferenceType, o => o.MapFrom(s => (CalibratorCommonInterface.ReferenceTypes)s.ReferenceType.Value))
                .ForMember(d => d.CalibrationDate, o => o.Ignore())
                .ForMember(d => d.CalibrationInterval, o => o.Ignore())
                .ForMember(d => d.DueDate, o => o.Ignore());
        }
    }
}
