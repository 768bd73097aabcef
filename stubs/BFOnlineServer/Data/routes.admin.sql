-- Administration (area "admin").
-- A group's rights on one object (a folder), one row per feature (011 ctrlAccessFeatures.ShowObjectAccess).
-- route GET Permission/GetByObjectAndGroup/{objectId}/{groupId} list company
SELECT SecurityRead AS [Read:bit], SecurityWrite AS [Write:bit], SecurityDelete AS [Delete:bit], SecurityExecute AS [Execute:bit],
       SecurityCreate AS [Create:bit], ObjectId, GroupId, FeatureId
  FROM GroupSecurity WHERE ObjectId = @objectId AND GroupId = @groupId;
