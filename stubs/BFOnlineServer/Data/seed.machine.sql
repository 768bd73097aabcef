-- database: server
-- The contract list's filter entry shows the grid's "(All)" item under the text 002 ContractList sets for it.
UPDATE Translations SET Text = '(All)' WHERE KeyName = 'GRID_ROWFILTERDROPDOWNALLITEM' AND LanguageKey = 'UK';
