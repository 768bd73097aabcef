-- Stand-in for the BFOnline REST routes of the tools area (same form as routes.sql). The NovemberFirst
-- bank behind the API keeps its payments in srv.NovemberFirstPayments and takes the currencies of
-- srv.NovemberFirstCurrencies for the customer's country (srv.CustomerAddresses).

-- ============================================================ NovemberFirst
-- A payment at the bank for an approved invoice (or one already sent to payment) in a currency the bank
-- pays out for the customer's country; the invoice then waits as a payment (FlowStatus 14).
-- route GET NovemberFirst/ReCreatePayment/{documentId} scalar company
INSERT INTO srv.NovemberFirstPayments (Reference, Serial, ItemId, Created, Amount, CurrencyCode, CreditorNo, CreatedBy)
  SELECT 'NF' || DocId || '-' || strftime('%s', 'now'), @CurrentSerial, Id, getdate(), Belob, CurrencyCode, KreditorNo, @CurrentLogin FROM Items
   WHERE Id = @documentId AND FlowStatus IN (4, 14, 15, 16)
     AND NOT EXISTS (SELECT 1 FROM srv.NovemberFirstPayments p WHERE p.ItemId = @documentId AND p.Serial = @CurrentSerial)
     AND CurrencyCode IN (SELECT c.CurrencyCode FROM srv.NovemberFirstCurrencies c JOIN srv.CustomerAddresses a ON a.CountryCode = c.CountryCode
                            JOIN srv.Customers cu ON cu.Id = a.CustomerId WHERE cu.Serial = @CurrentSerial AND c.Direction = 'TO');
UPDATE Items SET FlowStatus = 14
 WHERE Id = @documentId AND EXISTS (SELECT 1 FROM srv.NovemberFirstPayments p WHERE p.ItemId = @documentId AND p.Serial = @CurrentSerial);
SELECT EXISTS (SELECT 1 FROM srv.NovemberFirstPayments p WHERE p.ItemId = @documentId AND p.Serial = @CurrentSerial) AS [Result:bit];
-- route GET NovemberFirst/ItemPaymentDelete/{documentId} scalar company
DELETE FROM srv.NovemberFirstPayments WHERE ItemId = @documentId AND Serial = @CurrentSerial;
SELECT changes() > 0 AS [Result:bit];
-- route GET NovemberFirst/GetAllowedCurrencies object company
SELECT (SELECT json_group_array(CurrencyCode) FROM srv.NovemberFirstCurrencies WHERE CountryCode = @countryCode AND Direction = 'FROM') AS [FromCurrencies:json],
       (SELECT json_group_array(CurrencyCode) FROM srv.NovemberFirstCurrencies WHERE CountryCode = @countryCode AND Direction = 'TO') AS [ToCurrencies:json];
-- The bank's page where a payment is approved; the program puts its customer number in for <customerno>.
-- route GET NovemberFirst/ApproveUrlGet scalar company
SELECT coalesce((SELECT KeyValue FROM srv.ServerConfiguration WHERE KeyName = 'NovemberFirstApproveUrl'), '');

-- ============================================================ cloud storage (travel expenses)
-- The expenses not yet attached to an invoice; attaching one moves it onto the invoice.
-- route GET cloudstorage/getlist list company
SELECT Id, ExpenseNumber, Owner, OwnerName, Created, Changed, DateOfPurchase, PurchaseAmount, Currency, ExpenseType, Description, Note,
       CostCenter, CostType, Participants, DateOfTransfer, Transfered, Tag
  FROM Expenses WHERE Transfered = 0 ORDER BY DateOfPurchase;
-- route POST cloudstorage/{id}/attachtoinvoice ok company
UPDATE Expenses SET Transfered = 1, DateOfTransfer = getdate(), Changed = getdate(), ItemId = @itemId
 WHERE Id = @id AND Transfered = 0 AND EXISTS (SELECT 1 FROM Items WHERE Id = @itemId);
