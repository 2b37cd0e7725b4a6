/*
 * Copies person and database records from ValtaRa types into new DordaLixInterface objects, field
 * by field. The list converter runs the single-person converter on each element. The database
 * converter casts its enum settings by number and folds the automatic graph scaling flag into the
 * scaling value.
 */
namespace TeldaBex
{
    using System;
    using System.Collections.Generic;
    using ValtaRa;
    using DordaLixInterface;

    internal static class ConvertUser
    {
        /// <summary>
        /// A null user throws on the first member read.
        /// </summary>
        internal static DordaLixInterface.User ConvUserToCiUser(Person user)
        {
            var ciUser = new DordaLixInterface.User
            {
                Id = user.ID,
                Name = user.Name,
                Note = user.UserNote,
                IsMobileSupervisor = user.IsMobileSupervisor,
                MobilePassword = user.MobilePassword,
                MobilePasswordSalt = user.MobilePasswordSalt,
                NumberOfBadLoginsRemaining = user.NumberOfBadLoginsRemaining,
                Disabled = user.Disabled,
            };
            return ciUser;
        }

        /// <summary>
        /// Keeps array order. An empty array gives an empty list, and a null array throws once the
        /// loop starts.
        /// </summary>
        internal static List<DordaLixInterface.User> ConvUserListToCiUserList(Person[] userList)
        {
            var ciUserList = new List<DordaLixInterface.User>();
            foreach (Person user in userList)
            {
                ciUserList.Add(ConvUserToCiUser(user));
            }

            return ciUserList;
        }

        internal static DordaLixInterface.Database ConvDatabaseToCiDatabase(ValtaRa.Database database)
        {
            // The enum casts go by underlying integer value, so each pair of enums must agree on
            // numbers, not names.
            var ciDatabase = new DordaLixInterface.Database
            {
                Guid = database.Guid,
                Name = database.Name,
                MobileSecurityPlus = database.MobileSecurityPlus,
                NumberOfIllegalLoginAttemptsAllowed = database.NumberOfIllegalLoginAttemptsAllowed,
                DatabaseNameFirstInPlantPath = database.DatabaseNameFirstInPlantPath,
                FunctionalityRestriction = (FunctionalityRestrictions)database.FunctionalityRestriction,
                UserIdSelection = (UserIdSelections)database.UserIdSelection,
                AdminMode = database.AdminMode,
                SaveAsBoth = database.SaveAsBoth,
                RequireAbnormalPointNote = database.RequireAbnormalPointNote,
                DenyPointSkipping = database.DenyPointSkipping,
                EnhancedWorkOrderHandling = database.EnhancedWorkOrderHandling,
                RequireReference = database.RequireReference,
                FormatAccordingToDEValue = database.FormatAccordingToDEValue,
            };
            // With automatic scaling on, 64 is added to the value, so a scaling value of 2 becomes
            // 66. Otherwise the value is cast unchanged.
            if (database.AutomaticGraphScaling)
            {
                ciDatabase.ErrorGraphScaling = (ErrorGraphScalings)((int)database.ErrorGraphScaling + 64);
            }
            else
            {
                ciDatabase.ErrorGraphScaling = (DordaLixInterface.ErrorGraphScalings)database.ErrorGraphScaling;
            }

            return ciDatabase;
        }
    }
}
