-- Administration (area "admin").
-- A group's rights on one object (a folder), one row per feature (011 ctrlAccessFeatures.ShowObjectAccess).
-- route GET Permission/GetByObjectAndGroup/{objectId}/{groupId} list company
SELECT SecurityRead AS [Read:bit], SecurityWrite AS [Write:bit], SecurityDelete AS [Delete:bit], SecurityExecute AS [Execute:bit],
       SecurityCreate AS [Create:bit], ObjectId, GroupId, FeatureId
  FROM GroupSecurity WHERE ObjectId = @objectId AND GroupId = @groupId;
-- A user group's setting on a selective accounting column (the Accounting tab's "Select all").
-- route GET CustomList/AccountingSelective/{listColumnId}/Setting/{groupId}/Get/{keyName} scalar company
SELECT KeyValue FROM AccountingSelectiveSettings WHERE ListColumnId = @listColumnId AND GroupId = @groupId AND KeyName = @keyName;
-- route POST CustomList/AccountingSelective/{listColumnId}/Setting/{groupId}/Set/{keyName} scalar company
INSERT INTO AccountingSelectiveSettings (ListColumnId, GroupId, KeyName, KeyValue) VALUES (@listColumnId, @groupId, @keyName, @KeyValue)
  ON CONFLICT (ListColumnId, GroupId, KeyName) DO UPDATE SET KeyValue = excluded.KeyValue;
SELECT @KeyValue;
