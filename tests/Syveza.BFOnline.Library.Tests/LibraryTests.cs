/*
 * Checks GetDifferences, which compares two DTOs of the same type and returns one entry per
 * property whose value differs. Each entry carries the property name, both values and the object's
 * Id. Equal Ids and equal names give no entries, so only Description is reported in the first
 * case.
 */
using System;
using System.Linq;
using Syveza.BFOnline.Library;
using Syveza.BFOnline.Library.DTO;
using Xunit;

namespace Syveza.BFOnline.Library.Tests
{
    public class LibraryTests
    {
        [Fact]
        public void AuditListsOnlyChangedPropertiesWithTheObjectId()
        {
            var id = Guid.NewGuid();
            var before = new UserGroup { Id = id, Name = "Finance", Description = "old" };
            var after = new UserGroup { Id = id, Name = "Finance", Description = "new" };

            var diff = before.GetDifferences(after);

            var change = Assert.Single(diff);
            Assert.Equal("Description", change.Prop);
            Assert.Equal("old", change.ValA);
            Assert.Equal("new", change.ValB);
            Assert.Equal(id, change.objectId);
            // An empty string and an empty Guid count as no value.
            Assert.Empty(new UserGroup { Id = Guid.Empty, Name = "" }.GetDifferences(new UserGroup { Id = Guid.Empty, Name = null }));
        }

        [Fact]
        public void AuditFindsNoChangeBetweenTwoEqualCompanyUsers()
        {
            var id = Guid.NewGuid();
            // Two company users with the same Id and login must give an empty difference list.
            Assert.Empty(new CompanyUser { Id = id, UserLogin = "anna" }.GetDifferences(new CompanyUser { Id = id, UserLogin = "anna" }));
        }
    }
}
