-- Stand-in columns of the workflow area (cancel flow, payment flow; same form as schema-company.sql).
-- A data rule that only warns (016 ValidationMessage.Optional): its message is shown and the invoice still goes on
-- (Document/{id}/ValidatePaymentFlowProfile).
ALTER TABLE ValidationRules ADD COLUMN Optional BIT NOT NULL DEFAULT 0;
