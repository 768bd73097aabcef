/*
 * Decides what the user may do with accounting rows under a Mode fixed at construction. Protected
 * denies delete, edit and insert but still allows viewing, and Unrestricted allows everything.
 * Normal uses the session's "Accounting" permissions, where Execute grants every action. For a
 * loaded row, delete and edit also need the OwnerName cell to match the current login.
 */
using static Syveza.SharedSession;
using System;

namespace SyveZa.BatchFlow.View.Accounting
{
  internal class Security
  {
    public Security(Mode Mode)
    {
      // Enum.IsDefined rejects undefined casts such as (Mode)7.
      if (!Enum.IsDefined(typeof(Mode), Mode)) throw new ArgumentOutOfRangeException(nameof(Mode), Mode, "180d1bf73c993e4ebd33734166e5c776");
      this.Mode = Mode;
    }

    public Mode Mode { get; }

    public bool CanDelete(Row Row)
    {
      if (Row is null) throw new ArgumentNullException(nameof(Row));
      if (Mode == Mode.Protected) return false;
      if (Mode == Mode.Unrestricted) return true;

      // A row added in this session and not yet loaded from the database can always be deleted in
      // Normal mode.
      if (Row.Added) return true;

      if (Session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
        
      // Without Execute, a row owned by another login is refused before the Delete permission is
      // checked.
      if (Row.Cells["OwnerName"].Value != Session.Users.CurrentUser.UserLogin) return false;

      return Session.AccessControl.SecurityContextPermissions("Accounting").Delete;
    }

    public bool CanEdit(Row Row)
    {
      if (Row is null) throw new ArgumentNullException(nameof(Row));
      if (Mode == Mode.Protected) return false;
      if (Mode == Mode.Unrestricted) return true;
      // The order of checks here is the same as in CanDelete, but the final check is the Write
      // permission.
      if (Row.Added) return true;
      if (Session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
      if (Row.Cells["OwnerName"].Value != Session.Users.CurrentUser.UserLogin) return false;
      return Session.AccessControl.SecurityContextPermissions("Accounting").Write;
    }

    public bool CanInsert()
    {
      if (Mode == Mode.Protected) return false;
      if (Mode == Mode.Unrestricted) return true;
      if (Session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
      // Insert does not depend on any row, so only Execute or Create decides it.
      return Session.AccessControl.SecurityContextPermissions("Accounting").Create;
    }

    /// <summary>
    /// Protected mode is not checked here, so viewing is still decided by the permissions.
    /// </summary>
    public bool CanView()
    {
      if (Mode == Mode.Unrestricted) return true;
      if (Session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
      return Session.AccessControl.SecurityContextPermissions("Accounting").Read;
    }
  }

  /// <summary>
  /// Normal is the first member and therefore the default value.
  /// </summary>
  public enum Mode
  {
    Normal,
    Protected,
    Unrestricted
  }
}
